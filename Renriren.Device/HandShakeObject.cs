/*
 * Checks a key string against a value derived from the product name and throws if they differ.
 * Initialise hashes the bytes of the product name's hash code with SHA-1 and stores the Base64
 * text as the expected value, and Perform compares it with the supplied key. The constructor runs
 * both straight away and also stores the instance in AppGlobals.HSObj.
 */
using System;
using System.Text;
using System.Security.Cryptography;
using Renriren.Device.My;

namespace Renriren.Device
{
    public sealed class HandShakeObject
    {
        private string Expected;
        private string Actual;

        public HandShakeObject(string key)
        {
            // Set before the check, so the global points at this instance even if Perform then
            // throws.
            AppGlobals.HSObj = this;
            this.Actual = key;
            Initialise();
            Perform();
        }

        public void Destroy()
        {
            // Expected is the Base64 text of a 20-byte hash and is never empty, so any later
            // Perform throws.
            this.Actual = "";
        }

        private void Initialise()
        {
            using (SHA1CryptoServiceProvider sha1 = new SHA1CryptoServiceProvider())
            {
                byte[] productBytes = BitConverter.GetBytes(TheApplication.Application.Info.ProductName.GetHashCode());
                byte[] hash = sha1.ComputeHash(productBytes);
                this.Expected = Convert.ToBase64String(hash);
            }
        }

        public void Perform()
        {
            if (!this.Expected.Equals(this.Actual))
            {
                throw new UnauthorisedAccessException();
            }
        }

        public class UnauthorisedAccessException : Exception
        {
            public UnauthorisedAccessException()
            {

            }
        }
    }
}
