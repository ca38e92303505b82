/*
 * Checks that an ErrorLog built from an exception joins the exception's message and its inner
 * exception's message with a newline, outermost first.
 */
using System;
using OfflineDb.DataAccess.Entities;
using Xunit;

namespace OfflineDb.Tests
{
    public class ErrorLogTests
    {
        [Fact]
        public void ErrorLog_OfException_HoldsEveryMessageOutermostFirst()
        {
            var log = new ErrorLog(new InvalidOperationException("outer", new Exception("inner")));

            Assert.Equal("outer" + Environment.NewLine + "inner", log.Message);
        }
    }
}
