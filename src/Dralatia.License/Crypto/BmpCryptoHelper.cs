/*
 * Hides a string inside an existing BMP file and reads it back. WriteToBmp encodes the text as
 * UTF-8 and then Base64, and overwrites bytes at StartPosition with an int32 length followed by a
 * length-prefixed string. ReadFromBmp seeks to the same offset, reads both values back and decodes
 * them. Both methods rely on the shared BmpFileName and StartPosition, so reading needs the same
 * offset that was used for writing. Failures come back as false or an empty string rather than as
 * exceptions.
 */
using System;
using System.IO;
using System.Text;
using Microsoft.VisualBasic;

namespace Dralatia.License.Crypto
{
    /// <summary>
    /// bmp加密
    /// </summary>
    public class BmpCryptoHelper
    {

        #region "字段..."

        /// <summary>
        /// bmp文件
        /// </summary>
        private string m_BmpFileName;

        /// <summary>
        /// 起始位置，默认为336
        /// </summary>
        private long m_StartPosition;

        #endregion

        #region "属性..."

        /// <summary>
        /// bmp文件属性
        /// </summary>
        public string BmpFileName
        {
            get { return m_BmpFileName; }
            // The path is made absolute when set, so later file calls do not depend on the current
            // directory at the time of the call.
            set { m_BmpFileName = Path.GetFullPath(value); }
        }

        /// <summary>
        /// 起始位置，默认为336
        /// </summary>
        public long StartPosition
        {
            get { return m_StartPosition; }
            set { m_StartPosition = value; }
        }
        #endregion

        #region "构造函数"

        /// <summary>
        /// 初始化加密算法
        /// </summary>
        /// <param name="_bmpFileName">bmp文件路径</param>
        public BmpCryptoHelper(string _bmpFileName)
        {
            m_StartPosition = 336;
            this.BmpFileName = _bmpFileName;
        }

        #endregion

        #region "方法"

        /// <summary>
        /// 将字符串写入bmp
        /// </summary>
        /// <param name="str">字符串</param>
        public bool WriteToBmp(string str)
        {
            try
            {
                if (!File.Exists(BmpFileName))
                {
                    throw new FileNotFoundException("文件" + BmpFileName + "未找到。");
                }

                if (str == null || str == "")
                {
                    throw new ArgumentException("参数str不能为空字符串或NULL");
                }


                #region "base64..."

                // Base64 keeps the stored text to ASCII, so its character count equals its byte
                // count: "ab" becomes "YWI=", which is 4 characters.
                str = Convert.ToBase64String(Encoding.UTF8.GetBytes(str));

                #endregion

                #region "创建bmp文件..."

                using (Stream fsBmp = File.Open(BmpFileName, FileMode.Open, FileAccess.ReadWrite))
                {
                    using (BinaryWriter bw = new BinaryWriter(fsBmp))
                    {
                        bw.BaseStream.Position = StartPosition;
                        // The int32 length is written before BinaryWriter's own length prefix. So
                        // "YWI=" takes 4 + 1 + 4 = 9 bytes, from offset 336 through 344,
                        // overwriting the image bytes there.
                        bw.Write(str.Length);
                        bw.Write(str);
                        return true;
                    }
                }

                #endregion
            }
            catch (Exception)
            {
                // Any failure, including a missing file or empty input, is reported only as false.
                return false;
            }
        }

        /// <summary>
        /// 将bmp文件中的授权码读出
        /// </summary>
        /// <returns>授权码</returns>
        public string ReadFromBmp()
        {
            int strLen = 0;
            //保存字符串
            string str = "";

            try
            {
                if (!File.Exists(BmpFileName))
                {
                    throw new FileNotFoundException("文件" + BmpFileName + "未找到。");
                }
                using (Stream fsBmp = File.Open(BmpFileName, FileMode.Open, FileAccess.Read))
                {
                    using (BinaryReader br = new BinaryReader(fsBmp))
                    {
                        br.BaseStream.Position = StartPosition;
                        // The int32 must be consumed so that ReadString starts at its own length
                        // prefix.
                        strLen = br.ReadInt32();
                        str = br.ReadString();
                    }
                }

                #region "解码..."

                if (str != "")
                {
                    str = Encoding.UTF8.GetString(Convert.FromBase64String(str));
                }
                else
                {
                    // An empty stored string counts as a failure; both this case and invalid
                    // Base64 end in the catch below.
                    throw new Exception("解码失败");
                }

                #endregion
            }
            catch (Exception)
            {
                // Callers get the same empty string for a missing file, unreadable data or a
                // decoding error.
                str = "";
            }
            return str;
        }
        #endregion
    }
}
