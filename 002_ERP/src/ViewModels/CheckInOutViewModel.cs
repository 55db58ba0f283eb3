/*
 * Holds the CheckInOut object and the current time that a check-in page binds to. Both are set in
 * the constructor so bindings start with a non-null object. Setting either one raises a change
 * event through SetProperty.
 */
using ERP.Models;
using ERP.Services;
using Newtonsoft.Json;
using System;

namespace ERP.ViewModels
{
    public class CheckInOutViewModel : BaseViewModel
    {
        private CheckInOut checkinobject;
        private DateTime currenttime;
        CheckInOutService checkinout = new CheckInOutService();


        public CheckInOutViewModel()
        {

            CurrentTime = DateTime.Now;
            CheckInObject = new CheckInOut();

        }

        public CheckInOut CheckInObject
        {
            get { return checkinobject; }
            set { SetProperty(ref checkinobject, value); }

        }

        public DateTime CurrentTime
        {
            get { return currenttime; }
            set { SetProperty(ref currenttime, value); }

        }



    }


}
