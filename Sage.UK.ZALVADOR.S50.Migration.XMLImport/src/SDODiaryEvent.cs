/*
 * Adds diary events to the company through the SDO object factory. The first overload builds a
 * one-off event from the caller's subject and location and attaches the label loaded with key 6
 * when that label object can be created. The second overload builds a recurring master event with
 * fixed text and no label. Both overloads start the event now, make it last 30 minutes, set a
 * reminder at the start time and return the result of Update. They return false, after a warning
 * with message 9007, when the event object is null or any step throws.
 */
using System;
using FenveTec;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using static Sage.UK.ZALVADOR.S50.Migration.Common.SageMigration;

namespace Sage.UK.ZALVADOR.S50.Migration.XMLImport
{
    public class SDODiaryEvent
    {
        public bool AddDiaryEvent(string eventSubject, string eventLocation)
        {
            try
            {
                var diaryEvent = (DiaryEvent)SDO.CreateObject("DiaryEvent");
                var label      = (DiaryEventLabel)SDO.CreateObject("DiaryEventLabel");

                // The time is read once, so StartTime and EndTime come from the same instant; a
                // 10:00 start ends at 10:30.
                var eventTime = DateTime.Now;

                if (diaryEvent != null)
                {
                    diaryEvent.OccurrenceType = DiaryEventOccurenceType.sdoNotRecurring;
                    diaryEvent.Subject = eventSubject;
                    diaryEvent.Location = eventLocation;
                    diaryEvent.StartTime = eventTime;
                    diaryEvent.EndTime = eventTime.AddMinutes(30);
                    // HasReminder is an int flag here; Convert.ToInt32(true) gives 1.
                    diaryEvent.HasReminder = Convert.ToInt32(true);
                    diaryEvent.ReminderMinutesBeforeStart = 0;

                    // Load takes the key by ref as an object, so the value is boxed into a local
                    // first.
                    object key = 6;

                    // The event is still saved without a label when the label object could not be
                    // created.
                    if (label != null)
                    {
                        label.Load(ref key);
                        diaryEvent.Label = label;
                    }

                    return diaryEvent.Update();
                }
            }
            catch (Exception ex)
            {
                Status.WarnOfError(StatusArea.DetailMessage, Status.GetMessageString(9007), ex, 9007);
            }

            return false;
        }

        public bool AddDiaryEvent()
        {
            try
            {
                DiaryEvent diaryEvent = (DiaryEvent)SDO.CreateObject("DiaryEvent");

                if (diaryEvent != null)
                {
                    diaryEvent.OccurrenceType = DiaryEventOccurenceType.sdoRecurrenceMaster;
                    diaryEvent.Subject = "Test";
                    diaryEvent.Location = "TAS";
                    diaryEvent.StartTime = DateTime.Now;
                    // EndTime is worked out by reading back the StartTime property just set, not
                    // from a saved local.
                    diaryEvent.EndTime = diaryEvent.StartTime.AddMinutes(30);
                    diaryEvent.HasReminder = Convert.ToInt32(true);
                    diaryEvent.ReminderMinutesBeforeStart = 0;

                    return diaryEvent.Update();
                }
            }
            catch (Exception ex)
            {
                Status.WarnOfError(StatusArea.DetailMessage, Status.GetMessageString(9007), ex, 9007);
            }

            return false;
        }
    }
}
