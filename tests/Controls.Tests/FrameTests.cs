/*
 * Checks two frame helpers: Language, which reads strings by id from an XML file in a Languages
 * folder under the test's base directory, and LicenseManager, whose DecodeKey must return false
 * and keep the Standard level for an empty or an invalid key.
 */
using System;
using System.IO;
using System.Windows.Forms;
using Renriren.Controls;
using Xunit;

namespace Controls.Tests
{
    public class FrameTests
    {
        [Fact]
        public void LanguageGivesItsTextAndTheIdForAMissingString()
        {
            // The file goes under the base directory and is deleted in finally, so a later run
            // starts without it even when an assertion fails.
            string folder = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Languages");
            Directory.CreateDirectory(folder);
            string file = Path.Combine(folder, "TestLanguage.xml");
            File.WriteAllText(file, "<Language><String id=\"Scan\">Scan for devices</String></Language>");
            try
            {
                var language = new Language("TestLanguage");
                Assert.Equal("Scan for devices", language.LoadString("Scan"));
                // A missing id comes back as the id itself rather than null or empty text.
                Assert.Equal("NoSuchString", language.LoadString("NoSuchString"));
                Assert.Contains("TestLanguage", Language.GetLanguages());
            }
            finally
            {
                File.Delete(file);
            }
        }

        [Theory]
        [InlineData("")]
        [InlineData("12345678-12345F-ABCD")]
        public void AnInvalidOrEmptyKeyLeavesTheStandardLevel(string key)
        {
            var licence = new LicenseManager("SprintPro");
            Assert.False(licence.DecodeKey(key));
            Assert.Equal(LicenseManager.LicenseType.Standard, licence.Type);
        }
    }
}
