/*
 * Encrypts and decrypts strings with DES through static state: set Key, then call EncryptString
 * with the plaintext or put Base64 ciphertext in Content and call DecryptString, and read the
 * result from Content. CreateDes derives the DES key and IV from Key through MD5, and Transform
 * pushes the bytes through a CryptoStream. Both public methods catch every exception, keep it in
 * CryptoException and return false, leaving Content as it was.
 */
using System;
using System.IO;
using System.Security.Cryptography;
using System.Text;

namespace Dralatia.License.Crypto
{
    /// <summary>
    /// 字符串加密解密：先设置算法、编码和密钥，再调用EncryptString或DecryptString，结果在Content中
    /// </summary>
    public static class CryptoHelper
    {
        /// <summary>
        /// 加密算法
        /// </summary>
        public enum Algorithm
        {
            Des_crypto
        }

        /// <summary>
        /// 明文的编码
        /// </summary>
        public enum EncodingType
        {
            UTF8_encoding
        }

        public static Algorithm EncryptionAlgorithm { get; set; }

        public static EncodingType Encoding { get; set; }

        /// <summary>
        /// 密钥，DES的密钥和向量由它导出
        /// </summary>
        public static string Key { get; set; }

        /// <summary>
        /// DecryptString的输入，以及两种调用的结果（密文为Base64）
        /// </summary>
        public static string Content { get; set; }

        /// <summary>
        /// 最后一次调用失败的原因
        /// </summary>
        public static Exception CryptoException { get; private set; }

        /// <summary>
        /// 加密字符串，密文放入Content
        /// </summary>
        public static bool EncryptString(string str)
        {
            try
            {
                byte[] input = GetEncoding().GetBytes(str);
                using (DES des = CreateDes())
                {
                    // DES pads to whole 8-byte blocks by default, so 5 plaintext bytes give 8
                    // cipher bytes and 12 Base64 characters, while 8 bytes give 16 cipher bytes
                    // and 24 characters.
                    Content = Convert.ToBase64String(Transform(input, des.CreateEncryptor()));
                }
                return true;
            }
            catch (Exception ex)
            {
                // A later successful call leaves this in place; only Clear resets it.
                CryptoException = ex;
                return false;
            }
        }

        /// <summary>
        /// 解密Content中的密文，明文放回Content
        /// </summary>
        public static bool DecryptString()
        {
            try
            {
                byte[] input = Convert.FromBase64String(Content);
                using (DES des = CreateDes())
                {
                    // The UTF-8 decoder used here throws on invalid bytes, so output that cannot
                    // be decoded ends as false instead of turning into replacement characters.
                    Content = GetEncoding().GetString(Transform(input, des.CreateDecryptor()));
                }
                return true;
            }
            catch (Exception ex)
            {
                CryptoException = ex;
                return false;
            }
        }

        /// <summary>
        /// 清除密钥、内容和错误
        /// </summary>
        public static void Clear()
        {
            Key = null;
            Content = null;
            CryptoException = null;
        }

        private static System.Text.Encoding GetEncoding()
        {
            return new UTF8Encoding(false, true);
        }

        private static DES CreateDes()
        {
            byte[] hash;
            using (MD5 md5 = MD5.Create())
            {
                // MD5 gives 16 bytes: bytes 0–7 become the key and bytes 8–15 the IV, so one Key
                // string always yields the same key and IV.
                hash = md5.ComputeHash(System.Text.Encoding.UTF8.GetBytes(Key ?? ""));
            }
            DES des = DES.Create();
            byte[] key = new byte[8];
            byte[] iv = new byte[8];
            Array.Copy(hash, 0, key, 0, 8);
            Array.Copy(hash, 8, iv, 0, 8);
            des.Key = key;
            des.IV = iv;
            return des;
        }

        private static byte[] Transform(byte[] input, ICryptoTransform transform)
        {
            using (transform)
            using (MemoryStream ms = new MemoryStream())
            {
                using (CryptoStream cs = new CryptoStream(ms, transform, CryptoStreamMode.Write))
                {
                    // The CryptoStream is disposed before ToArray so its final padded block is
                    // written; a closed MemoryStream still returns its bytes.
                    cs.Write(input, 0, input.Length);
                }
                return ms.ToArray();
            }
        }
    }
}
