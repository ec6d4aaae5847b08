using System;
using System.Collections.Generic;


namespace Aether
{
    /// <summary>
    /// Holds the errors for the whole process in static lists. Errors collects new entries, and
    /// StoredErrors keeps entries across clears until ClearErrors runs.
    /// </summary>
    public static class ErrorHandler
    {
        #region Error Class
        public class ErrorClass
        {
            //A class to store the name of the error/warning, as well as its details and what was done by Aether to fix it.
            public string type;
            public string details;
            public string actionTaken;

            public ErrorClass(string Type, string Details, string ActionTaken)
            {
                type = Type;
                details = Details;
                actionTaken = ActionTaken;
            }
        }
        #endregion

        #region Private Variables
        //A list to store all the errors that have occurred
        private static List<ErrorClass> Errors = new List<ErrorClass>();
        //A list to hold errors after the primary list has been cleared
        private static List<ErrorClass> StoredErrors = new List<ErrorClass>();
        #endregion
        #region Public Variables
        /// <summary>
        /// This becomes true once entries have been moved to StoredErrors. Only ClearErrors sets it
        /// back to false.
        /// </summary>
        public static bool ErrorsAreStored = false;
        //A global bool to show if there are any errors in the list
        public static bool ErrorsHaveOccured = false;
        #endregion

        #region Public Functions
        /// <summary>
        /// ErrorClass does not override Equals, so Contains only rejects the same instance. Two
        /// separate entries with identical text are both added.
        /// </summary>
        public static void AddError(ErrorClass Error)
        {
            //If the error is a duplicate, don't add it again.
            if (Errors.Contains(Error))
                return;

            Errors.Add(Error);
            ErrorsHaveOccured = true;
        }
        public static void ClearErrors()
        {
            Errors.Clear();
            StoredErrors.Clear();
            
            ErrorsHaveOccured = false;
            ErrorsAreStored = false;
        }
        public static void ShowErrors()
        {
            //If there aren't any errors, then stop the function, don't show the window
            if (Errors.Count == 0 && StoredErrors.Count == 0)
                return;
            
            // The dialog receives StoredErrors itself, after the current errors are appended to
            // it. ShowDialog blocks until the window closes.
            StoredErrors.AddRange(Errors);
            ErrorsAreStored = true;
            ErrorDialog errorDialog = new ErrorDialog(StoredErrors);
            errorDialog.ShowDialog();
        }
        /// <summary>
        /// Does nothing when Errors is empty, so the flags only change when something is actually
        /// moved.
        /// </summary>
        public static void StoreErrors()
        {
            if (Errors.Count != 0)
            {
                StoredErrors.AddRange(Errors);
                Errors.Clear();

                ErrorsHaveOccured = false;
                ErrorsAreStored = true;
            }
        }
        #endregion
    }
}
