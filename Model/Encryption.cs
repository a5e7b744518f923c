using System;
using System.Security.Cryptography;

namespace Model.Encryption
{
    /// <summary>
    /// Encryption with the key the server shares. The key is not part of the source, so nothing is
    /// encrypted here.
    /// </summary>
    public static class EncryptionAlgorithm
    {
        public static string Encrypt<T>(string value) where T : SymmetricAlgorithm, new()
        {
            throw new NotSupportedException("The encryption key shared with the server is not part of the source.");
        }
    }
}
