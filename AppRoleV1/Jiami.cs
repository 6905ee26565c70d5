/*
 * Encrypt and Decrypt are inverse paths through Transform: Encrypt writes the ciphertext of the
 * UTF-8 bytes as two hex digits per byte, and Decrypt turns each digit pair back into a byte
 * before decrypting and decoding UTF-8.
 */
using System;
using System.IO;
using System.Security.Cryptography;
using System.Text;

namespace AppRoleV1
{
    //加密类: DES, 8个字符的密钥同时作为IV, 密文为十六进制
    public class Jiami
    {
        public string Encrypt(string text, string key)
        {
            byte[] data = Transform(Encoding.UTF8.GetBytes(text), key, true);
            StringBuilder sb = new StringBuilder();
            foreach (byte b in data)
            {
                sb.Append(b.ToString("X2"));
            }
            return sb.ToString();
        }

        //不是Encrypt生成的文本会抛出异常
        public string Decrypt(string text, string key)
        {
            // An odd length can't be split into pairs; a pair that isn't hex makes Convert.ToByte
            // throw instead.
            if (text.Length % 2 != 0)
            {
                throw new FormatException("密文长度错误");
            }
            byte[] data = new byte[text.Length / 2];
            for (int i = 0; i < data.Length; i++)
            {
                data[i] = Convert.ToByte(text.Substring(i * 2, 2), 16);
            }
            return Encoding.UTF8.GetString(Transform(data, key, false));
        }

        private static byte[] Transform(byte[] data, string key, bool encrypt)
        {
            using (DESCryptoServiceProvider des = new DESCryptoServiceProvider())
            {
                // The DES key setter accepts only 8 bytes, so a key whose ASCII bytes don't number
                // 8 throws here.
                des.Key = Encoding.ASCII.GetBytes(key);
                des.IV = Encoding.ASCII.GetBytes(key);
                ICryptoTransform transform = encrypt ? des.CreateEncryptor() : des.CreateDecryptor();
                using (MemoryStream ms = new MemoryStream())
                {
                    using (CryptoStream cs = new CryptoStream(ms, transform, CryptoStreamMode.Write))
                    {
                        cs.Write(data, 0, data.Length);
                    }
                    // ms is read after the CryptoStream's disposal has written the final padded
                    // block; when decrypting with a wrong key, that disposal usually throws a
                    // padding error.
                    return ms.ToArray();
                }
            }
        }
    }
}
