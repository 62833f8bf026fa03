/*
 * Checks the two encryption helpers. The first test covers the administrator string round trip and
 * how CryptoHelper reports input it cannot decrypt. The second covers BmpCryptoHelper writing text
 * into a BMP file and reading it back, including the empty-text and missing-file cases.
 */
using System;
using System.Drawing;
using System.Drawing.Imaging;
using System.IO;
using Dralatia.License.Crypto;
using MarketServer.BLL;
using Xunit;

namespace MarketServer.Tests
{
    public class LicenseTests
    {
        [Fact]
        public void CryptoHelperGivesBackWhatItEncryptedAndRefusesOtherText()
        {
            string secret = AdminManager.EncryptoString("2027-01-01 00:00:00#密码");
            Assert.NotEqual("2027-01-01 00:00:00#密码", secret);
            Assert.Equal("2027-01-01 00:00:00#密码", AdminManager.DecryptoString(secret));

            // CryptoHelper works through static Key and Content. On text that is not Base64,
            // DecryptString returns false and leaves the exception in CryptoException.
            CryptoHelper.Key = "key";
            CryptoHelper.Content = "not base64 at all";
            Assert.False(CryptoHelper.DecryptString());
            Assert.NotNull(CryptoHelper.CryptoException);
        }

        [Fact]
        public void BmpCryptoHelperKeepsATextInABitmap()
        {
            // A blank 32×32 BMP in a temporary file is the carrier. A second helper on the same
            // path reads the text back, so the text lives in the file and not in the helper
            // object.
            string file = Path.GetTempFileName();
            using (Bitmap bitmap = new Bitmap(32, 32))
            {
                bitmap.Save(file, ImageFormat.Bmp);
            }
            BmpCryptoHelper helper = new BmpCryptoHelper(file);
            Assert.True(helper.WriteToBmp("授权码 123"));
            Assert.Equal("授权码 123", new BmpCryptoHelper(file).ReadFromBmp());

            // Empty text, or a path with no file, makes WriteToBmp return false. Reading the
            // missing file gives an empty string.
            Assert.False(helper.WriteToBmp(""));
            BmpCryptoHelper missing = new BmpCryptoHelper(file + ".missing");
            Assert.False(missing.WriteToBmp("x"));
            Assert.Equal("", missing.ReadFromBmp());
        }
    }
}
