// Stand-in for the Xam.Plugin.Media camera plug-in. The camera is a device: TakePhotoAsync
// returns a small picture file written to the temp folder, as if the user took a photo.
using System;
using System.IO;
using System.Threading.Tasks;
using Plugin.Media.Abstractions;

namespace Plugin.Media.Abstractions
{
    public enum PhotoSize { Small, Medium, Large, Full }

    public class StoreCameraMediaOptions
    {
        public PhotoSize PhotoSize { get; set; }
    }

    public class MediaFile
    {
        public MediaFile(string path) { Path = path; }
        public string Path { get; }
        public Stream GetStream() => File.OpenRead(Path);
    }

    public interface IMedia
    {
        Task<MediaFile> TakePhotoAsync(StoreCameraMediaOptions options);
    }
}

namespace Plugin.Media
{
    public static class CrossMedia
    {
        public static IMedia Current { get; } = new StandInCamera();

        class StandInCamera : IMedia
        {
            // A 1x1 PNG.
            static readonly byte[] picture = Convert.FromBase64String(
                "iVBORw0KGgoAAAANSUhEUgAAAAEAAAABCAYAAAAfFcSJAAAADUlEQVR42mNk+M9QDwADhgGAWjR9awAAAABJRU5ErkJggg==");

            public Task<MediaFile> TakePhotoAsync(StoreCameraMediaOptions options)
            {
                var path = System.IO.Path.Combine(System.IO.Path.GetTempPath(), "photo-" + Guid.NewGuid().ToString("N") + ".png");
                File.WriteAllBytes(path, picture);
                return Task.FromResult(new MediaFile(path));
            }
        }
    }
}
