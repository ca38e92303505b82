/*
 * Unit tests of SmsService's response checking, using hand-built RestSharp responses. The nested
 * Service class exposes HandleResponseErrors through Check. Its base URL points at port 1, but no
 * request is ever sent.
 */
using System.Net;
using RestSharp;
using SmsClient.Services;
using Xunit;

namespace SmsClient.Tests
{
    public class SmsServiceTests
    {
        private class Service : SmsService
        {
            public Service() : base(new BaseConfig("http://127.0.0.1:1/"))
            {
            }

            public void Check(IRestResponse response)
            {
                HandleResponseErrors(response);
            }
        }

        [Theory]
        [InlineData(HttpStatusCode.OK)]
        [InlineData(HttpStatusCode.Gone)]
        public void OkAndGone_AreSuccess(HttpStatusCode status)
        {
            // Gone is treated like OK: the check returns without throwing.
            new Service().Check(new RestResponse { StatusCode = status });
        }

        [Fact]
        public void ErrorStatus_ThrowsTheServiceException()
        {
            // For an error status with a JSON error body, the ResponseException takes
            // ExceptionMessage ("Kunde fehlt"), not the generic Message field.
            var response = new RestResponse
            {
                StatusCode = HttpStatusCode.InternalServerError,
                Content = "{\"Message\":\"An error has occurred.\",\"ExceptionMessage\":\"Kunde fehlt\",\"StackTrace\":\"at KundeService\"}"
            };

            var ex = Assert.Throws<ResponseException>(() => new Service().Check(response));
            Assert.Equal("Kunde fehlt", ex.Message);
        }

        [Fact]
        public void ErrorStatus_WithoutErrorBody_ThrowsTheStatusText()
        {
            // When the body is not such JSON, the status description becomes the message. This
            // test accepts any exception type.
            var response = new RestResponse { StatusCode = HttpStatusCode.BadGateway, Content = "<html/>", StatusDescription = "Bad Gateway" };

            var ex = Assert.ThrowsAny<System.Exception>(() => new Service().Check(response));
            Assert.Equal("Bad Gateway", ex.Message);
        }

        [Fact]
        public void TransportFailure_ThrowsItsMessage()
        {
            // A response with ErrorException and no status counts as a transport failure. The
            // inner exception's message is passed on in a ResponseException.
            var response = new RestResponse { ErrorException = new WebException("Timeout") };

            var ex = Assert.Throws<ResponseException>(() => new Service().Check(response));
            Assert.Equal("Timeout", ex.Message);
        }
    }
}
