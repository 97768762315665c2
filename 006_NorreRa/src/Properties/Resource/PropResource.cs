/*
 * Gives static access to four settings objects. Each property fetches its class's own Instance on
 * first read and caches that reference in a private static field for later reads. The private
 * constructor means the class is reached only through these static properties.
 */
using System.Windows.Forms;
using Microsoft.Win32;
using NorreRa.Log;
using NorreRa.ComConst;
using NorreRa.Resource;
using NorreRa.NtComDll;
using System.Xml.Serialization;
using System.Xml.XPath;
using NorreRa.Resource.Win;
using System.Runtime.ConstrainedExecution;
using System.Security.Permissions;
using NorreRa.EllerenExcept;


namespace NorreRa.Properties.Resource
{
    /// <summary>
    /// アプリケーションプロパティクラス
    /// </summary>
    public class PropResource
    {
        private static PropCopyCat objCopyCat;
        private static PropRipPrn objRipPrn;
        private static PropRipCut objRipCut;
        private static PropResourceDef objResourceDef;

        private PropResource() { }

        /// <summary>
        /// プロパティインスタンスを取得するためのキー
        /// </summary>
        public static PropCopyCat propCopyCat
        {
            get
            {
                // The reference is taken from PropCopyCat.Instance once; later reads return the
                // cached field. ProfilemdbCtrl reads its locale ID from this object to choose its
                // language code.
                if (objCopyCat == null)
                {
                    objCopyCat = PropCopyCat.Instance;
                }

                return objCopyCat;
            }
        }

        /// <summary>
        /// プロパティインスタンスを取得するためのキー
        /// </summary>
        public static PropRipPrn propRipPrn
        {
            get
            {
                // Cached on first read from PropRipPrn.Instance, as with propCopyCat.
                if (objRipPrn == null)
                {
                    objRipPrn = PropRipPrn.Instance;
                }

                return objRipPrn;
            }
        }

        /// <summary>
        /// プロパティインスタンスを取得するためのキー
        /// </summary>
        public static PropRipCut propRipCut
        {
            get
            {
                // Cached on first read from PropRipCut.Instance.
                if (objRipCut == null)
                {
                    objRipCut = PropRipCut.Instance;
                }

                return objRipCut;
            }
        }

        /// <summary>
        /// プロパティインスタンスを取得するためのキー
        /// </summary>
        public static PropResourceDef propResourceDef
        {
            get
            {
                // Cached on first read from PropResourceDef.Instance.
                if (objResourceDef == null)
                {
                    objResourceDef = PropResourceDef.Instance;
                }

                return objResourceDef;
            }
        }
    }
}
