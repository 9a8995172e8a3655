using System.Collections.Generic;
using System.Windows.Forms;

namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
    /// <summary>
    /// Keeps one overlay handler per control, keyed by control name.
    /// </summary>
    public class UIControlOverlayManager
    {
        private Dictionary<string, UIControOverlayHandlerBase> _handlers = new Dictionary<string, UIControOverlayHandlerBase>();

        /// <summary>
        /// Adds a control to the manager.
        /// </summary>
        /// <param name="control">The control you want to manage.</param>
        public void AddControl(Control control)
        {
            // Any other control type is ignored. Adding a second control with the same name
            // throws, because Dictionary.Add rejects duplicate keys.
            if(control is ComboBox)
                _handlers.Add(control.Name, new UIComboBoxOverlayHandler((ComboBox)control));

            if (control is TextBox)
                _handlers.Add(control.Name, new UITextBoxOverlayHandler((TextBox)control));

            if (control is DateTimePicker)
                _handlers.Add(control.Name, new UIDateTimePickerOverlayHandler((DateTimePicker)control));
        }

        /// <summary>
        /// Refreshes the appearance of the control if it has an overlay
        /// Typically this will be necessary if the control requires its
        /// colours to change.
        /// </summary>
        /// <param name="control">The control you want to refresh.</param>
        public void RefreshControl(Control control)
        {
            // A control that was never added, or that has no overlay, is skipped without any
            // error.
            if(_handlers.ContainsKey(control.Name))
            {
                _handlers[control.Name].Refresh();
            }
        }

        /// <summary>
        /// Refreshes all overlaid controls.
        /// </summary>
        public void RefreshAll()
        {
            foreach (UIControOverlayHandlerBase handler in _handlers.Values) 
            {
                handler.Refresh();
            }
        }
    }
}
