// Stand-in for WMI's System.Management, which Mono does not implement (NotImplementedException)
// and which needs Windows. It holds only the members ConfigMarket calls, for the class
// Win32_Share: Create and Delete. The shares it is asked to make are kept, one "name|path" a line,
// in the file Win32_Share.txt beside the program, and removed from it again. It answers as
// Win32_Share does: ReturnValue 0 on success, 22 for a name already shared, 24 for a folder that
// does not exist, 25 for a share that does not exist. Nothing is shared on the network.
using System.Collections.Generic;
using System.IO;
using System.Linq;

namespace System.Management
{
    public class InvokeMethodOptions
    {
    }

    public class ManagementBaseObject
    {
        private readonly Dictionary<string, object> properties = new Dictionary<string, object>(StringComparer.OrdinalIgnoreCase);

        public object this[string propertyName]
        {
            get { object value; return properties.TryGetValue(propertyName, out value) ? value : null; }
            set { properties[propertyName] = value; }
        }
    }

    public class ManagementObject : ManagementBaseObject
    {
        private static readonly string SharesFile = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Win32_Share.txt");

        private readonly string path;

        /// <summary>
        /// A class ("Win32_Share") or an instance ("Win32_Share.Name='DralatiaShare'").
        /// </summary>
        public ManagementObject(string path)
        {
            this.path = path;
        }

        public ManagementBaseObject GetMethodParameters(string methodName)
        {
            return new ManagementBaseObject();
        }

        public ManagementBaseObject InvokeMethod(string methodName, ManagementBaseObject inParameters, InvokeMethodOptions options)
        {
            List<string> shares = File.Exists(SharesFile) ? File.ReadAllLines(SharesFile).ToList() : new List<string>();
            uint result;
            if (methodName == "Create")
            {
                string name = Convert.ToString(inParameters["Name"]);
                if (shares.Any(s => ShareName(s) == name.ToLowerInvariant()))
                {
                    result = 22;
                }
                else if (!Directory.Exists(Convert.ToString(inParameters["Path"])))
                {
                    result = 24;
                }
                else
                {
                    shares.Add(name + "|" + Path.GetFullPath(Convert.ToString(inParameters["Path"])));
                    result = 0;
                }
            }
            else if (methodName == "Delete")
            {
                string name = path.Substring(path.IndexOf('=') + 1).Trim('\'', '"').ToLowerInvariant();
                result = shares.RemoveAll(s => ShareName(s) == name) > 0 ? 0u : 25u;
            }
            else
            {
                throw new NotSupportedException("Win32_Share." + methodName);
            }
            File.WriteAllLines(SharesFile, shares);
            ManagementBaseObject outParameters = new ManagementBaseObject();
            outParameters["ReturnValue"] = result;
            return outParameters;
        }

        private static string ShareName(string line)
        {
            return line.Substring(0, line.IndexOf('|')).ToLowerInvariant();
        }
    }

    public class ManagementClass : ManagementObject
    {
        public ManagementClass(string path) : base(path)
        {
        }
    }
}
