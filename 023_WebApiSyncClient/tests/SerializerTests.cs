using OfflineDb.Models;
using Xunit;

namespace WebApiSyncClient.Tests
{
    public class SerializerTests
    {
        [Fact]
        public void UploadsLeaveOutTheVersionFields()
        {
            var json = Serializer.SerializeObject(new TaskModel { Id = 3, Name = "KG", Version = "AAAAAAAAB9E=", VersionAsInt = 2001 });

            Assert.Contains("\"name\":\"KG\"", json);
            Assert.DoesNotContain("version", json);
            Assert.DoesNotContain("AAAAAAAAB9E=", json);
        }

        [Fact]
        public void DownloadsKeepTheVersionFields()
        {
            var task = Serializer.DeserializeObject<TaskModel>("{\"id\":3,\"name\":\"KG\",\"version\":\"AAAAAAAAB9E=\",\"versionAsInt\":2001}");

            Assert.Equal("KG", task.Name);
            Assert.Equal("AAAAAAAAB9E=", task.Version);
            Assert.Equal(2001, task.VersionAsInt);
        }
    }
}
