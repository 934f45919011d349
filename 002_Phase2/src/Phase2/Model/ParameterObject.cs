/*
 * Holds a parameter's name and Guid and implements INotifyPropertyChanged; OnPropertyChanged
 * defaults to the calling member's name, so a property setter can raise the event without passing
 * its own name.
 */
using System;
using System.ComponentModel;
using System.Runtime.CompilerServices;

namespace Phase2.Model
{
    public class ParameterObject : INotifyPropertyChanged
    {
        /// <summary>
        /// Property changed event handler
        /// </summary>
        public event PropertyChangedEventHandler PropertyChanged;

        /// <summary>
        /// Raises the PropertyChanged event
        /// </summary>
        /// <param name="property">Name of the property which changed</param>
        protected void OnPropertyChanged([CallerMemberName] string property = "")
        {
            this.PropertyChanged?.Invoke(this, new PropertyChangedEventArgs(property));
        }
        public ParameterObject()
        {
        }

        public string Name { get;set; }


        public Guid Guid { get; set; }
    }
}
