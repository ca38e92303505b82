using System;
using System.Collections.Generic;

namespace WebApiSyncClient.Exceptions
{
    /// <summary>
    /// Exception, die ausgelöst wird, wenn ein Synchronisierungsablauf fehlschlägt.
    /// </summary>
    public class SyncException : Exception
    {
        /// <summary>
        /// The list is stored as passed, without a copy or a null check.
        /// </summary>
        public SyncException(List<Models.SyncError> errors)
        {
            this.Errors = errors;
        }

        /// <summary>
        /// One entry per failed table or operation in the sync run.
        /// </summary>
        public List<Models.SyncError> Errors { get; set; }
    }
}
