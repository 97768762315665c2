/*
 * Holds one string value, exposed through propMacAdd, that starts out empty.
 */
using System;
using System.Xml.Serialization;
using System.Windows.Forms;
using NorreRa.ComConst;
using NorreRa.Resource;
using NorreRa.Initialize;
using NorreRa.Code;
namespace NorreRa.Properties
{
    public class PropLocalInfo
    {
        private String macAdd;
        public PropLocalInfo()
        {
            // Starts as empty rather than null, so the getter returns "" until a value is set.
            macAdd = "";
        }
        /// <summary>
        /// パブリックプロパティ
        /// </summary>
        public String propMacAdd
        {
            get { return macAdd; }
            set { macAdd = value; }
        }
    }
}
