/*
 * Collects report lines in one list that both AddToList overloads append to. Scan and the list
 * overload return that same list instance, so a caller's changes to the returned list show up in
 * later calls. The base Scan adds nothing of its own.
 */
using System.Collections.Generic;

namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
    public class PluginSelectionScanBase
    {
        protected readonly List<string> _listOfItems = new List<string>(); 

        public virtual List<string> Scan()
        {
            return _listOfItems;
        }

        protected void AddToList(string newMessage)
        {
            _listOfItems.Add(newMessage);
        }

        /// <summary>
        /// Adds list to the private class variable _listOfItems
        /// </summary>
        /// <param name="newListItems"></param>
        /// <returns></returns>
        public List<string> AddToList(List<string> newListItems)
        {
            foreach (string item in newListItems )
            {
                _listOfItems.Add(item);
            }

            return _listOfItems;
        }
    }
}
