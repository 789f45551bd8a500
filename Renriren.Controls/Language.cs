using System.Collections.Generic;
using System.IO;
using System.Windows.Forms;
using System.Xml;

namespace Renriren.Controls
{
    /// <summary>
    /// The program's text in one language, read from Languages\&lt;name&gt;.xml beside the program:
    /// <code>
    /// &lt;Language&gt;
    ///   &lt;String id="Connect"&gt;Connect&lt;/String&gt;
    /// &lt;/Language&gt;
    /// </code>
    /// A string the file does not hold is given back as its identifier.
    /// </summary>
    public class Language
    {
        private Dictionary<string, string> Strings = new Dictionary<string, string>();

        /// <summary>
        /// The Languages folder beside the program.
        /// </summary>
        private static string Folder
        {
            get
            {
                return Path.Combine(System.AppDomain.CurrentDomain.BaseDirectory, "Languages");
            }
        }

        public Language(string name)
        {
            XmlDocument doc = new XmlDocument();
            doc.Load(Path.Combine(Folder, name + ".xml"));
            foreach (XmlNode node in doc.DocumentElement.SelectNodes("String"))
            {
                // A repeated identifier keeps its last text.
                Strings[node.Attributes["id"].Value] = node.InnerText;
            }
        }

        /// <summary>
        /// The names of the language files in the Languages folder, without ".xml"; for example
        /// "English.xml" gives "English".
        /// </summary>
        public static List<string> GetLanguages()
        {
            List<string> names = new List<string>();
            foreach (string file in Directory.GetFiles(Folder, "*.xml"))
            {
                names.Add(Path.GetFileNameWithoutExtension(file));
            }
            return names;
        }

        public bool ContainsIdentifier(string id)
        {
            return id != null && Strings.ContainsKey(id);
        }

        public string LoadString(string id)
        {
            if (ContainsIdentifier(id))
            {
                return Strings[id];
            }
            return id;
        }

        /// <summary>
        /// The identifier of an enum value is its type name and value name joined by an
        /// underscore, for example "Status_Fault"; without the type name it is the value name
        /// alone.
        /// </summary>
        public string LoadEnumString(object e, bool withTypeName)
        {
            string id = withTypeName ? e.GetType().Name + "_" + e.ToString() : e.ToString();
            return LoadString(id);
        }

        /// <summary>
        /// Sets the Text of a control or a menu item to prefix + text + suffix.
        /// </summary>
        public void SetControl(object ctrl, string id, string prefix, string suffix)
        {
            SetText(ctrl, prefix + LoadString(id) + suffix);
        }

        public void SetControl(object ctrl, object e)
        {
            SetText(ctrl, LoadEnumString(e, true));
        }

        private static void SetText(object ctrl, string text)
        {
            if (ctrl is Control)
            {
                ((Control)ctrl).Text = text;
            }
            else if (ctrl is ToolStripItem)
            {
                ((ToolStripItem)ctrl).Text = text;
            }
        }

        /// <summary>
        /// Loads the texts again on every open window, so a change of language shows at once.
        /// </summary>
        public void UpdateControls()
        {
            foreach (System.Windows.Forms.Form f in Application.OpenForms)
            {
                if (f is Container)
                {
                    ((Container)f).InitStrings();
                }
                else
                {
                    AppGlobals.InitStrings(f);
                }
            }
        }
    }
}
