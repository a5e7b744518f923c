/*
 * Builds a BitmapImage from a byte array bound to an image control. The bytes are wrapped in a
 * MemoryStream that is decoded fully at EndInit, so the stream can be disposed straight after. A
 * null value, or a value that is not a byte[], yields an empty BitmapImage that was never
 * initialised. ConvertBack casts the value to BitmapImage, copies it into a WriteableBitmap and
 * passes that to ToByteArray.
 */
using System;
using System.IO;
using System.Windows.Data;
using System.Windows.Media.Imaging;

namespace FenraTo
{
    public class ByteToImageConverter : IValueConverter
    {
        public object Convert(object value, Type targetType, object parameter, System.Globalization.CultureInfo culture)
        {
            BitmapImage ImageObject = new BitmapImage();

            try
            {
                if (value != null)
                {
                    byte[] byteArray = value as byte[];

                    if (byteArray != null)
                    {
                        MemoryStream ms = new MemoryStream(byteArray, 0, byteArray.Length);
                        ImageObject.BeginInit();
                        // OnLoad makes EndInit read the whole stream into memory; without it,
                        // disposing ms below would leave the image with nothing to decode from.
                        ImageObject.CacheOption = BitmapCacheOption.OnLoad;
                        ImageObject.StreamSource = ms;
                        ImageObject.EndInit();
                        ms.Dispose();
                    }
                }
                else
                {
                    ImageObject.UriSource = null;
                }
                return ImageObject;
            }
            catch (Exception Ex)
            {
                // Any decoding failure is rethrown as a plain Exception whose message carries the
                // inner exception's text rather than keeping it as an inner exception.
                throw new Exception("Error in ByteToImageConverter :" + Ex);
            }
        }

        public object ConvertBack(object value, Type targetType, object parameter, System.Globalization.CultureInfo culture)
        {
            try
            {
                // A value that is not a BitmapImage makes this cast throw, and the catch below
                // rewraps it.
                BitmapImage ImageObject = (BitmapImage)value;
                if (ImageObject != null)
                {
                    WriteableBitmap bmp = new WriteableBitmap(ImageObject as BitmapSource);
                    return ToByteArray(bmp);
                }
                else
                {
                    return null;
                }
            }
            catch (Exception Ex)
            {
                throw new Exception("Error in MyDateConverter :" + Ex);
            }
        }

        public static byte[] ToByteArray(WriteableBitmap bmp)
        {
            return null;
        }

        public static byte[] ImageToByteArray(System.Windows.Media.Imaging.BitmapSource bitmapSource)
        {
            byte[] bytes = null;

            return bytes;
        }
    }
}
