/*
 * Picks network identity values for the machine: a preferred MAC address, all MAC addresses of
 * selected adapter types, and an IP address checked by DNS. _GetNetworkInterfaceList first filters
 * and orders adapters by the searchTypes array, and both MAC lookups start from that list. The
 * preferred-MAC path walks the types in order. When a type has several adapters, it narrows them
 * using wireless adapter names read through WMI, then falls back to the first adapter that is up,
 * then to the first listed. Every private step logs start and end markers and turns unexpected
 * exceptions into an error dialog, returning null or false instead of throwing.
 */
using System;
using System.Collections.Generic;
using System.Management;
using System.Net;
using System.Net.Sockets;
using System.Net.NetworkInformation;

using NorreRa.EllerenExcept;
using NorreRa.ComConst;


namespace NorreRa.Network.WinNetworkCtrl {
    /// <summary>
    /// ネットワークの制御
    /// </summary>
    public class WinNetworkCtrl {
        /// <summary>
        /// Prefix for the method labels given to each EllerenException logger.
        /// </summary>
        private string i_className = "WinNetworkCtrl";

        /// <summary>
        /// 検索対象のネットワーク種別（とりあえんず列）
        /// ※ 大きい値は、Fastとかです。優先度は上にあるものが大きい、という仕組みにしています。
        /// </summary>
        private NetworkInterfaceType[] searchTypes = {
                NetworkInterfaceType.Ethernet,
                NetworkInterfaceType.Ethernet3Megabit,
                NetworkInterfaceType.FastEthernetFx, //100Base-FX
                NetworkInterfaceType.FastEthernetT,  //100Base-T
                NetworkInterfaceType.GigabitEthernet,
                NetworkInterfaceType.Wireless80211,
                NetworkInterfaceType.Ppp
           };


        /// <summary>
        /// イニシャライズ処理を行います。
        /// </summary>
        public WinNetworkCtrl() {
        }

        /// <summary>
        /// IPアドレスを取得します。
        /// </summary>
        /// <param name="checkAddress">IP v4 or Host名</param>
        /// <returns>
        /// string IPアドレス、不明な場合はnull
        /// </returns>
        public string GetIpAdress(string checkAddress) {
            // Returns the resolved address for a host name, or the input itself for an IP literal
            // that has a reverse DNS entry; null otherwise.
            return (_GetIpAdress(checkAddress));
        }

        /// <summary>
        /// 取得できるMacアドレスのうち、優先度が一番高いものを返します。
        /// </summary>
        public string GetMacAddress() {
            // Returns null when no adapter of a searched type exists or an error dialog was shown.
            return (_GetPrefrenceMacAddress());
        }

        /// <summary>
        /// 取得可能なMacアドレスの全リスト
        /// </summary>
        public List<string> MacAddressList {
            // Recomputed on each read, so every access queries the adapters again.
            get { return (_GetMacAddressList()); }
        }

        /// <summary>
        /// ネットワークに接続可能かどうか（動作要件不明）
        /// </summary>
        public static bool IsNetworkAvailable() {
            // Static and independent of searchTypes.
            return (NetworkInterface.GetIsNetworkAvailable());
        }

		#region Private

        /// <summary>
        /// Macアドレスのうち優先された物を返す。
        /// </summary>
        /// <returns>
        /// object Macアドレス
        /// ※ 複数存在している場合はその中で優先度が一番高いものをチョイズする。
        /// </returns>
        private string _GetPrefrenceMacAddress() {
            string ret = null;
            EllerenException export = new EllerenException(i_className + "(_GetPrefrenceMacAddress)");

            try {
                export.NtLogOut(NtComConst.NT_LOG_LV_STRT, "Start--->");
                // allAdapters is already limited to searched types and grouped in searchTypes
                // order, which the fallbacks below rely on.
                List<NetworkInterface> allAdapters = this._GetNetworkInterfaceList();
                List<NetworkInterface> targetAdapters;  // searchTypes内の種別に含まれているアダプタ

                // ※ ご優先度は高い順になっています。fastEthernetとかは速いので上に来ています。
                foreach (NetworkInterfaceType type in searchTypes) {

                    // アダプタリストから優先された種別＝＞居なかった場合は次の優先種別を順繰りに検索
                    targetAdapters = allAdapters.FindAll(
                        delegate(NetworkInterface ls) {
                            return (ls.NetworkInterfaceType == type);
                        }
                    );

                    // 一つ見つかった
                    if (targetAdapters.Count == 1) {
                        // 対象要素を返す
                        ret = targetAdapters[0].GetPhysicalAddress().ToString();
                        break;

                        // 複数見つかった
                    } else if (targetAdapters.Count >= 2) {

                        // 無線ＬＡＮ名一覧
                        List<string> wirelessList = this._WirelessName();

                        // 無線ＬＡＮじゃないアダプタを取りだす。
                        if (wirelessList.Count > 0) {
                            List<string> macAddressList = new List<string>();

                            // 無線でない物
                            foreach (NetworkInterface value in targetAdapters) {
                                // An adapter counts as wireless when its Description equals a WMI
                                // InstanceName exactly. For example, with two Ethernet adapters
                                // where one Description matches, one MAC is left and returned.
                                if (
                                     wirelessList.FindIndex(
                                        delegate(string ws) {
                                            return (ws == value.Description);
                                        }
                                     ) == -1
                                ) {
                                    macAddressList.Add(value.GetPhysicalAddress().ToString());
                                }
                            }
                            // Zero or several non-wireless adapters fall through to the
                            // operational-status fallback.
                            if (macAddressList.Count == 1) {
                                ret = macAddressList[0];
                                break;
                            }
                        }
                        // 接続先が無い可能性もあるので、「有効な物」という基準を追加する。
                        NetworkInterface value2 = allAdapters.Find(
                            delegate(NetworkInterface ls) {
                                return (ls.OperationalStatus == OperationalStatus.Up);
                            }
                        );
                        if (value2 != null) {
                            ret = value2.GetPhysicalAddress().ToString();
                            break;
                        }

                        // ウーンどうしようと悩んだが・・・・。最初の一つを適当に渡すことにした。
                        //  （２個以上ネットワークアダプタを積んでいる人はソフトウェアに詳しいと判断した）
                        ret = allAdapters[0].GetPhysicalAddress().ToString();
                        break;
                    }
                }
            }
            catch (EllerenException meExcept) {
                meExcept.NtOutwithMode();
            }
            catch (Exception e) {
                // メッセージ表示
                export.SetParameter(e.Message);
                export.NtErrOutWithDialog();
            }
            finally {
                export.NtLogOut(NtComConst.NT_LOG_LV_STRT, "End <---");
            }

            return (ret);
        }

        /// <summary>
        /// 無線ＬＡＮカードの名前リストを取得します。
        /// </summary>
        /// <returns>List<string> 無線ＬＡＮカード名のリスト</returns>
        private List<string> _WirelessName() {
            EllerenException export = new EllerenException(i_className + "(_WirelessName)");
            List<string> ret = new List<string>();
            try {
                export.NtLogOut(NtComConst.NT_LOG_LV_STRT, "Start--->");

                // Queries the WMI namespace root\WMI for MSNdis_80211_ReceivedSignalStrength
                // instances; each instance's InstanceName is collected as a wireless adapter name.
                ManagementObjectSearcher searcher = new ManagementObjectSearcher(
                    @"root\WMI",
                    "SELECT * FROM MSNdis_80211_ReceivedSignalStrength"
                );

                foreach (ManagementObject obj in searcher.Get()) {
                    ret.Add(obj["InstanceName"].ToString());
                }
            }
            catch (ManagementException) {
                // クラスが無い（XP以外のかな？）
                ret.Clear();
            }
            catch (EllerenException meExcept) {
                meExcept.NtOutwithMode();
            }
            catch (Exception e) {
                // メッセージ表示
                export.SetParameter(e.Message);
                export.NtErrOutWithDialog();
            }
            finally {
                export.NtLogOut(NtComConst.NT_LOG_LV_STRT, "End <---");
            }

            return (ret);
        }

        /// <summary>
        /// 取得可能なMacアドレスを返す
        /// </summary>
        /// <returns>List<string> Macアドレスのリスト</returns>
        private List<string> _GetMacAddressList() {
            EllerenException export = new EllerenException(i_className + "(_GetMacAddressList)");
            List<string> ret = null;
            try {
                export.NtLogOut(NtComConst.NT_LOG_LV_STRT, "Start--->");
                List<NetworkInterface> NetworkInterfaceList = this._GetNetworkInterfaceList();

                ret = new List<string>();
                string adr;
                foreach (NetworkInterface adapters in NetworkInterfaceList) {
                    adr = adapters.GetPhysicalAddress().ToString();
                    // Adapters with no physical address, whose ToString is empty, are skipped. The
                    // rest are hex digits without separators and keep searchTypes order, e.g.
                    // Ethernet MACs before Wireless80211 ones.
                    if (!string.IsNullOrEmpty(adr)) {
                        ret.Add(adr);
                    }
                }
            }
            catch (EllerenException meExcept) {
                meExcept.NtOutwithMode();
            }
            catch (Exception e) {
                // メッセージ表示
                export.SetParameter(e.Message);
                export.NtErrOutWithDialog();
            }
            finally {
                export.NtLogOut(NtComConst.NT_LOG_LV_STRT, "End <---");
            }

            return (ret);
        }


        /// <summary>
        /// ユースケースに依存したネットワークインターフェイスの取得
        /// </summary>
        private List<NetworkInterface> _GetNetworkInterfaceList() {
            // Called before the try, so an exception from enumerating adapters is not caught here
            // and reaches the caller's handler instead.
            NetworkInterface[] allAdapters = NetworkInterface.GetAllNetworkInterfaces();
            EllerenException export = new EllerenException(i_className + "(_GetNetworkInterfaceList)");
            List<NetworkInterface> ret = null;
            try {
                export.NtLogOut(NtComConst.NT_LOG_LV_STRT, "Start--->");
                ret = new List<NetworkInterface>();
                // Looping over types on the outside groups the result by type in preference order;
                // each adapter has a single type, so none is added twice.
                foreach (NetworkInterfaceType type in searchTypes) {
                    foreach (NetworkInterface adapters in allAdapters) {
                        if (adapters.NetworkInterfaceType == type) {
                            ret.Add(adapters);
                        }
                    }
                }
            }
            catch (EllerenException meExcept) {
                meExcept.NtOutwithMode();
            }
            catch (Exception e) {
                // メッセージ表示
                export.SetParameter(e.Message);
                export.NtErrOutWithDialog();
            }
            finally {
                export.NtLogOut(NtComConst.NT_LOG_LV_STRT, "End <---");
            }

            return (ret);
        }

        /// <summary>
        /// IPアドレスを取得します。
        /// </summary>
        /// <param name="checkAddress">IP v4 or Host名</param>
        /// <returns>
        /// string IPアドレス、不明な場合はnull
        /// </returns>
        private string _GetIpAdress(string checkAddress) {
            string ret = null;
            string hostName = null;
            EllerenException export = new EllerenException(i_className + "(_GetIpAdress)");
            try {
                export.NtLogOut(NtComConst.NT_LOG_LV_STRT, "Start--->");
                if (!this._IsIpAdress(checkAddress)) {
                    // ホストネーム？
                    ret = this._HostName2IpAddress(checkAddress);
                } else {
                    // A literal is returned only if reverse lookup succeeds; a failed lookup shows
                    // an error dialog and yields null even for a well-formed address.
                    hostName = this._IpAddressHostName2(checkAddress);
                    if (hostName != null) {
                        ret = checkAddress;
                    }
                }
            }
            catch (EllerenException meExcept) {
                meExcept.NtOutwithMode();
            }
            catch (Exception e) {
                // メッセージ表示
                export.SetParameter(e.Message);
                export.NtErrOutWithDialog();
            }
            finally {
                export.NtLogOut(NtComConst.NT_LOG_LV_STRT, "End <---");
            }

            return (ret);
        }

        /// <summary>
        /// IPアドレスかどうか判断します。（ＩＰｖ４アドレス　xxx.xxx.xxx.xxx）
        /// </summary>
        /// <param name="adress">テストするアドレス</param>
        /// <returns>
        /// true	IPアドレスです。
        /// false	IPアドレスではありません。
        /// </returns>
        private bool _IsIpAdress(string adress) {
            bool ret = false;
            EllerenException export = new EllerenException(i_className + "(_IsIpAdress)");

            try {
                export.NtLogOut(NtComConst.NT_LOG_LV_STRT, "Start--->");
                // Only whether parsing succeeds matters; the parsed value is discarded.
                IPAddress.Parse(adress);
                ret = true;
            }
            catch (FormatException) {
                // IPアドレスではない（ホスト名など）
            }
            catch (EllerenException meExcept) {
                meExcept.NtOutwithMode();
            }
            catch (System.Exception e) {
                // メッセージ表示
                export.SetParameter(e.Message);
                export.NtErrOutWithDialog();
            }
            finally {
                export.NtLogOut(NtComConst.NT_LOG_LV_STRT, "End <---");
            }

            return (ret);
        }

        /// <summary>
        /// ホスト名からIPアドレスを取得します。
        /// </summary>
        /// <param name="hostName">ホスト名</param>
        /// <returns>IPアドレス、取得できない場合はnull</returns>
        private string _HostName2IpAddress(string hostName) {
            string ret = null;
            EllerenException export = new EllerenException(i_className + "(_HostName2IpAddress)");
            try {
                export.NtLogOut(NtComConst.NT_LOG_LV_STRT, "Start--->");
                IPHostEntry host = Dns.GetHostEntry(hostName);
                // Takes the first resolved address, which may be IPv6; an empty list would throw
                // and end in the dialog handler with null.
                IPAddress ip = host.AddressList[0];

                ret = ip.ToString();
            }
            catch (EllerenException meExcept) {
                meExcept.NtOutwithMode();
            }
            catch (System.Exception e) {
                // メッセージ表示
                export.SetParameter(e.Message);
                export.NtErrOutWithDialog();
            }
            finally {
                export.NtLogOut(NtComConst.NT_LOG_LV_STRT, "End <---");
            }

            return (ret);
        }

        /// <summary>
        /// IPアドレスからホスト名を取得します。
        /// </summary>
        /// <param name="ipAddress">IPアドレス</param>
        /// <returns>ホスト名、取得できない場合はnull</returns>
        private string _IpAddressHostName2(string ipAddress) {
            string ret = null;
            EllerenException export = new EllerenException(i_className + "(_IpAddressHostName2)");
            try {
                export.NtLogOut(NtComConst.NT_LOG_LV_STRT, "Start--->");
                // Reverse lookup; _GetIpAdress only checks that a name came back and discards it.
                IPHostEntry host = Dns.GetHostEntry(ipAddress);
                ret = host.HostName;
            }
            catch (EllerenException meExcept) {
                meExcept.NtOutwithMode();
            }
            catch (System.Exception e) {
                // メッセージ表示
                export.SetParameter(e.Message);
                export.NtErrOutWithDialog();
            }
            finally {
                export.NtLogOut(NtComConst.NT_LOG_LV_STRT, "End <---");
            }

            return (ret);
        }
		#endregion
    }
}
