/*
 * Encrypts and decrypts strings with Rijndael ciphers whose key and IV come from
 * NtComDllCtrl.GetCodeInfo, fed with seed constants and two code numbers first adjusted by
 * CreateCodeNumber. The instance API builds one cipher per key set in Initialize and caches it by
 * its CODE_FLG value, so Initialize must run before EncryptionString or DecryptionString; the
 * static API rebuilds the cipher on every CodeString call instead. Encryption turns text into
 * UTF-8 bytes, runs them through the cipher and Base64 encodes the result, and decryption reverses
 * those steps. The Param2Nw and Nw2Param helpers chain these calls to move text between key sets,
 * reporting failures through EllerenException and returning false.
 */
using System;
using System.Text;
using System.IO;
using System.Windows.Forms;
using System.Security.Cryptography;
using System.Resources;
using System.Collections.Generic;

using NorreRa.ComConst;
using NorreRa.NtComDll;		//共通DLLアセンブリインクルード
using NorreRa.EllerenExcept;

namespace NorreRa.Code {
	/// <summary>
	/// コード型変換処理クラス
	/// NetClient-Interface通信での暗号化を行います。
	/// </summary>
	/// <remarks>
	///  Encoding.Unicode：UTF-16・リトル・エンディアン・バイト・オーダー
	///  Encoding.BigEndianUnicode：UTF-16・ビッグ・エンディアン・バイト・オーダー
	///  Encoding.UTF8：UTF-8形式	No BOM
	///  Encoding.ASCII
	/// </remarks>
	public class CodeCtrl {
		/// <summary>
		/// One cipher per key set, keyed by the procFlg value passed to GetCodeInfo. It is null
		/// until Initialize runs, so the instance encrypt and decrypt methods and Dispose all
		/// depend on Initialize having been called first.
		/// </summary>
		Dictionary<int,RijndaelManaged> aesManagedDictionary;
		/// <summary>
		/// コンストラクタ
		/// </summary>
		public CodeCtrl() {
			aesManagedDictionary = null;
		}
		/// <summary>
		/// CodeCtrl初期化処理
		/// </summary>
		/// <exception cref="EllerenException">
		/// Function errorの場合、エラーメッセージを表示して例外スロー（問い合わせの必要有り）
		/// </exception>
		public void Initialize() {
			// Builds the three key sets in a fixed order: network, code information, parameter.
			// For each set, the seed key and IV constants and the two adjusted code numbers go to
			// GetCodeInfo, which fills outKey and outIV. Those strings are UTF-8 encoded and
			// fitted to the cipher's key and IV length by getBytesArray. A GetCodeInfo failure
			// throws at once, so the dictionary can hold only the sets built before it.
			String procKey;			//秘密キー
			String procInitKey;	//秘密キーの初期値
			int procCodeNum1;
			int procCodeNum2;
			int procFlg;
			EllerenException me = new EllerenException("CodeCtrl(Initialize)");
			try {
				me.NtLogOut((int)ComConst.AbComConst.LOG_MODELEVEL.LOG_LVL_NORMAL1,"Start--->");
				StringBuilder outKey = new StringBuilder(ComConst.AbComConst.CODE_MAX_KEY_SIZE);
				StringBuilder outIV = new StringBuilder(ComConst.AbComConst.CODE_MAX_IV_SIZE);
				// A new dictionary on each call, so calling Initialize again replaces every cipher
				// from the earlier call.
				aesManagedDictionary = new Dictionary<int,RijndaelManaged>();
				//--- 通信データ暗号化
				procInitKey = ComConst.AbComConst.CODE_SEED_IV1;
				procKey		= ComConst.AbComConst.CODE_SEED_KEY1;
				procCodeNum1 = ComConst.AbComConst.NT_SEC_KEY_CODE_A;
				procCodeNum2 = ComConst.AbComConst.NT_SEC_KEY_CODE_B;
				procFlg		= ComConst.AbComConst.CODE_FLG1_NW;
				// Changes both code numbers in place under the CREATE rule before they reach
				// GetCodeInfo. They are reloaded from the constants before each key set, so the
				// adjustment is applied once per set.
				CreateCodeNumber(ComConst.AbComConst.NT_SEC_KEY_CREATE_CREATE,
														 ref procCodeNum1, ref procCodeNum2);
				if(NtComDllCtrl.GetCodeInfo( procCodeNum1,  procCodeNum2,  procFlg, procKey,  procInitKey, outKey, outIV)
						== ComConst.AbComConst.NT_FAILED) {
					procKey = "Function error(GetCodeInfo)";
					me.SetParameter(EllerenException.OUT_MODE_ERROUT, procKey) ;
					throw me;
				}
				// The dictionary is fresh and each set is added once, so this check only matters
				// if two CODE_FLG constants share a value; in that case the first set is kept.
				if (!aesManagedDictionary.ContainsKey(procFlg)) { // no exist
					RijndaelManaged aesManaged = new RijndaelManaged();
					// With the default RijndaelManaged sizes, the key is 32 bytes and the IV 16
					// bytes. getBytesArray pads shorter UTF-8 output with zeros and folds longer
					// output by XOR.
					aesManaged.Key = getBytesArray(Encoding.UTF8.GetBytes(outKey.ToString()), aesManaged.Key.Length);
					aesManaged.IV = getBytesArray(Encoding.UTF8.GetBytes(outIV.ToString()), aesManaged.IV.Length);
					aesManagedDictionary.Add(procFlg, aesManaged);
				}
				// Cleared because the same builders are reused for the next key set.
				outKey.Clear();
				outIV.Clear();
				//--- コード情報内容暗号化
				procInitKey = ComConst.AbComConst.CODE_SEED_IV2;
				procKey		= ComConst.AbComConst.CODE_SEED_KEY2;
				procCodeNum1 = ComConst.AbComConst.NT_SEC_KEY_CODE_A;
				procCodeNum2 = ComConst.AbComConst.NT_SEC_KEY_CODE_B;
				// Second key set, stored under CODE_FLG2_KEY; the steps match the network set
				// above.
				procFlg		= ComConst.AbComConst.CODE_FLG2_KEY;
				CreateCodeNumber(ComConst.AbComConst.NT_SEC_KEY_CREATE_CREATE,
														 ref procCodeNum1, ref procCodeNum2);
				if(NtComDllCtrl.GetCodeInfo( procCodeNum1,  procCodeNum2,  procFlg, procKey,  procInitKey, outKey, outIV)
						== ComConst.AbComConst.NT_FAILED) {
					procKey = "Function error(GetCodeInfo)";
					me.SetParameter(EllerenException.OUT_MODE_ERROUT, procKey) ;
					throw me;
				}
				if (!aesManagedDictionary.ContainsKey(procFlg)) { // no exist
					RijndaelManaged aesManaged = new RijndaelManaged();
					aesManaged.Key = getBytesArray(Encoding.UTF8.GetBytes(outKey.ToString()), aesManaged.Key.Length);
					aesManaged.IV = getBytesArray(Encoding.UTF8.GetBytes(outIV.ToString()), aesManaged.IV.Length);
					aesManagedDictionary.Add(procFlg, aesManaged);
				}
				outKey.Clear();
				outIV.Clear();
				//--- パラメータ内容暗号化
				procInitKey = ComConst.AbComConst.CODE_SEED_IV3;
				procKey		= ComConst.AbComConst.CODE_SEED_KEY3;
				procCodeNum1 = ComConst.AbComConst.NT_SEC_KEY_CODE_A;
				procCodeNum2 = ComConst.AbComConst.NT_SEC_KEY_CODE_B;
				// Third key set, stored under CODE_FLG3_PARAM. EncryptParam2Nw uses it to decrypt
				// incoming parameter text.
				procFlg		= ComConst.AbComConst.CODE_FLG3_PARAM;
				CreateCodeNumber(ComConst.AbComConst.NT_SEC_KEY_CREATE_CREATE,
														 ref procCodeNum1, ref procCodeNum2);
				if(NtComDllCtrl.GetCodeInfo( procCodeNum1,  procCodeNum2,  procFlg, procKey,  procInitKey, outKey, outIV)
						== ComConst.AbComConst.NT_FAILED) {
					procKey = "Function error(GetCodeInfo)";
					me.SetParameter(EllerenException.OUT_MODE_ERROUT, procKey) ;
					throw me;
				}
				if (!aesManagedDictionary.ContainsKey(procFlg)) { // no exist
					RijndaelManaged aesManaged = new RijndaelManaged();
					aesManaged.Key = getBytesArray(Encoding.UTF8.GetBytes(outKey.ToString()), aesManaged.Key.Length);
					aesManaged.IV = getBytesArray(Encoding.UTF8.GetBytes(outIV.ToString()), aesManaged.IV.Length);
					aesManagedDictionary.Add(procFlg, aesManaged);
				}
				outKey.Clear();
				outIV.Clear();
			}
			catch (EllerenException me1) {
				// An EllerenException already carries its message and is rethrown as is; any other
				// exception is wrapped into me with its message.
				throw me1;
			}
			catch(Exception ex) {
				me.SetParameter(ex.Message) ;
				throw me;
			}
			finally {
				// Logs the end on every path, including the throws above.
				me.NtLogOut(1,"End <---");
			}
		}
		/// <summary>
		/// CodeCtrl解放処理
		/// </summary>
		public void Dispose() {
			// Only empties the dictionary. After this, encrypt and decrypt calls fail with "Not
			// initialized." until Initialize runs again.
			aesManagedDictionary.Clear();
		}
		/// <summary>
		/// カスタマイズ暗号化
		/// </summary>
		/// <param name="procFlg">ProcFlgが1：NetClient-Interface間処理キー、2：秘密キー</param>
		/// <param name="inString">入力文字列</param>
		/// <param name="outString">暗号化された文字列</param>
		/// <returns>成功時は、true </returns>
		public bool EncryptionString(int procFlg, string inString, out string outString) {
			// UTF-8 encodes inString, writes it through an encryptor made from the cached cipher
			// for procFlg, and Base64 encodes the bytes. Under the default CBC mode with PKCS7
			// padding the output is whole 16-byte blocks: 5 input bytes become 16 cipher bytes and
			// 24 Base64 characters, and exactly 16 input bytes become 32. The method returns true
			// or throws.
			bool ret = false;
			outString = null;
			EllerenException me = new EllerenException("CodeCtrl(CodeString)") ;
			try {
				me.NtLogOut((int)ComConst.AbComConst.LOG_MODELEVEL.LOG_LVL_NORMAL1,"Start--->");
				byte[] encrypted = null;
				byte[] toEncryptArray = null;

				// Empty input is rejected rather than encrypted, so an empty string cannot pass
				// through this method.
				if (inString == null || inString == "") {
					me.SetParameter(EllerenException.OUT_MODE_ERROUT, "Input string is 0 byte.");
					throw me;
				}
				// Both an unknown procFlg and a call made before Initialize end here.
				if (!aesManagedDictionary.ContainsKey(procFlg)) { // no exist
					me.SetParameter(EllerenException.OUT_MODE_ERROUT, "Not initialized.");
					throw me;
				}
				using (MemoryStream msEncrypt = new MemoryStream()) {
					// Prepare cipher target string
					toEncryptArray = Encoding.UTF8.GetBytes(inString);
					// Encode
					using(CryptoStream encryptStream = new CryptoStream(msEncrypt, aesManagedDictionary[procFlg].CreateEncryptor(), CryptoStreamMode.Write)) {
						encryptStream.Write(toEncryptArray, 0, toEncryptArray.Length);
						// FlushFinalBlock writes the padded last block; reading msEncrypt before
						// this call would leave that block out.
						encryptStream.FlushFinalBlock();
						encrypted = msEncrypt.ToArray();
					}
					outString = Convert.ToBase64String(encrypted);
				}
				ret = true;
			}
			catch (EllerenException me1) {
				throw me1;
			}
			catch (System.Exception ez) {
				me.SetParameter(ez.Message);
				throw me;
			}
			finally {
				me.NtLogOut((int)ComConst.AbComConst.LOG_MODELEVEL.LOG_LVL_NORMAL1,"End <---");
			}
			return ret;
		}
		/// <summary>
		/// カスタマイズ復号化
		/// </summary>
		/// <param name="procFlg">ProcFlgが1のとき、NetClient-Interface間処理キー、ProcFlgが2のとき、秘密キー</param>
		/// <param name="inString">暗号化された文字列</param>
		/// <param name="outString">復号化された文字列</param>
		/// <returns>成功時はtrue</returns>
		public bool DecryptionString(int procFlg, string inString, out string outString) {
			// Reverses EncryptionString: it Base64 decodes inString, runs the bytes through a
			// decryptor made from the same cached cipher, and UTF-8 decodes the result. Input that
			// is not valid Base64, or cipher bytes whose padding fails under this key, throws
			// inside the try and is rewrapped as an EllerenException.
			bool ret = false;
			outString = null;
			EllerenException me = new EllerenException("CodeCtrl(CodeString)") ;
			try {
				me.NtLogOut((int)ComConst.AbComConst.LOG_MODELEVEL.LOG_LVL_NORMAL1,"Start--->");
				byte[] decrypted = null;
				byte[] toEncryptArray = null;
				if (inString == null || inString == "") {
					me.SetParameter(EllerenException.OUT_MODE_ERROUT, "Input string is 0 byte.");
					throw me;
				}
				if (!aesManagedDictionary.ContainsKey(procFlg)) { // no exist
					me.SetParameter(EllerenException.OUT_MODE_ERROUT, "Not initialized.");
					throw me;
				}
				using (MemoryStream msEncrypt = new MemoryStream()) {
					// Prepare cipher target string
					toEncryptArray = Convert.FromBase64String(inString);
					// Decode
					using(CryptoStream encryptStream = new CryptoStream(msEncrypt, aesManagedDictionary[procFlg].CreateDecryptor(), CryptoStreamMode.Write)) {
						encryptStream.Write(toEncryptArray, 0, toEncryptArray.Length);
						encryptStream.FlushFinalBlock();
						decrypted = msEncrypt.ToArray();
					}
					outString = Encoding.UTF8.GetString(decrypted);
				}
				ret = true;
			}
			catch (EllerenException me1) {
				throw me1;
			}
			catch (System.Exception ez) {
				me.SetParameter(ez.Message);
				throw me;
			}
			finally {
				me.NtLogOut((int)ComConst.AbComConst.LOG_MODELEVEL.LOG_LVL_NORMAL1,"End <---");
			}
			return ret;
		}
		/// <summary>
		/// パラメータ情報の取得（復号化・暗号化処理）
		/// </summary>
		/// <param name="inputStr"></param>
		/// <param name="inputSetInit"></param>
		/// <param name="output"></param>
		/// <returns></returns>
		public bool EncryptParam2Nw(string inputStr, string inputSetInit, out string output) {
			// Moves text from the parameter key set to the network key set: it decrypts with
			// CODE_FLG3_PARAM, then encrypts the plain text with CODE_FLG1_NW. It does not throw.
			// Errors from the methods it calls arrive as EllerenException and are shown through
			// NtOutwithMode, and the method returns false with output null.
			bool ret = false;
			string tempDecy = null;
			output = null;
			EllerenException me = new EllerenException("CodeCtrl(EncryParam2NW)") ;
			try {
				me.NtLogOut((int)ComConst.AbComConst.LOG_MODELEVEL.LOG_LVL_NORMAL1,"Start--->");
				// Input that is null, empty or equal to inputSetInit counts as missing.
				if (!IsDataExist(inputStr, inputSetInit)) { //パラメータが存在しないのでExceptionを返却
					me.SetParameter(EllerenException.OUT_MODE_ERROUT, "Data is not exist."); 
					throw me;
				}
				if (!DecryptionString(ComConst.AbComConst.CODE_FLG3_PARAM, inputStr, out tempDecy)) {	//内部パラメータ値複合化
					me.SetParameter(EllerenException.OUT_MODE_ERROUT, "Data decryption error.");
					throw me;
				}
				if (!EncryptionString(ComConst.AbComConst.CODE_FLG1_NW, tempDecy, out output)) {	//内部パラメータ値暗号化
					me.SetParameter(EllerenException.OUT_MODE_ERROUT, "Data encryption error.");
					throw me;
				}
				ret = true;
			}
			catch (EllerenException ex) {
				ex.NtOutwithMode();
			}
			catch(Exception ez) {
				me.SetParameter(ez.Message);
				me.NtErrOutWithDialog();
			}
			finally {
				me.NtLogOut((int)ComConst.AbComConst.LOG_MODELEVEL.LOG_LVL_NORMAL1,"End <---");
			}
			return ret;
		}
		/// <summary>
		/// 受信したデータの復号処理
		/// </summary>
		/// <param name="inputStr">処理前の文字列（暗号化済）</param>
		/// <param name="outputDecry">処理後の文字列（復号済）</param>
		/// <returns></returns>
		public bool DecryNw2Param(string inputStr, out string outputDecry )
		{
			// Decrypts network text with the CODE_FLG1_NW cipher. Passing an empty initial value
			// leaves null and empty input as the missing cases. Errors are reported rather than
			// thrown, and the method returns false.
			bool ret = false;
			outputDecry = null;
			EllerenException me = new EllerenException("CodeCtrl(DecryNW2Param(arg2))") ;
			try {
				me.NtLogOut((int)ComConst.AbComConst.LOG_MODELEVEL.LOG_LVL_NORMAL1,"Start--->");
				if (!IsDataExist(inputStr, "")) { //パラメータが存在しないのでExceptionを返却
					me.SetParameter(EllerenException.OUT_MODE_ERROUT, "Data is not exist."); 
					throw me;
				}
				if (!DecryptionString(ComConst.AbComConst.CODE_FLG1_NW, inputStr, out outputDecry)) {		//内部パラメータ値復号化
					me.SetParameter(EllerenException.OUT_MODE_ERROUT, "Data decryption error.");
					throw me;
				}
				ret = true;
			}
			catch(EllerenException ex) {
				ex.NtOutwithMode();
			}
			catch(Exception ez) {
				me.SetParameter(ez.Message);
				me.NtErrOutWithDialog();
			}
			finally {
				me.NtLogOut((int)ComConst.AbComConst.LOG_MODELEVEL.LOG_LVL_NORMAL1,"End <---");
			}
			return ret;
		}
		#region	--- Static function -----
		/// <summary>
		/// NetClient-Interface暗号化キー情報取得処理
		/// </summary>
		/// <param name="IsEncrypt">コード型を暗号化か復号化かを判定するフラグ（暗号化:true/復号化:false）</param>
		/// <param name="procFlg">処理フラグ
		///		ProcFlg: コード情報
		///		CODE_FLG1_NW(1):		コード情報「NetClient-Interface間処理キー」を復号化する。
		///		CODE_FLG2_KEY(2):	コード情報「秘密キー」を復号化する。
		///		CODE_FLG3_PARAM(3):	コード情報「パラメータ　キー」を復号化する。
		///	</param>
		/// <param name="inString">操作対象文字列</param>
		/// <param name="outString">暗号化/復号化された操作対象文字列</param>
		/// <returns>成功時は、true ;処理フラグが正しくないと、false</returns>
		public static bool CodeString(bool IsEncrypt, int procFlg, string inString, out string outString) {
			// Static counterpart of the instance pair. It builds the cipher on each call from the
			// seed set chosen by procFlg, so it needs no Initialize but calls GetCodeInfo every
			// time. When IsEncrypt is set, it UTF-8 encodes the input, encrypts it and returns
			// Base64; otherwise it Base64 decodes, decrypts and returns UTF-8 text. Errors are
			// reported through NtOutwithMode or an error dialog and give false with outString
			// null.
			bool ret = false;;
			string InitKey;
			string Key;
			int procCodeNum1;
			int procCodeNum2;
			string tmpStr;

			EllerenException me = new EllerenException("CodeCtrl(CodeString)") ;
			outString = null;
			try {
				me.NtLogOut((int)ComConst.AbComConst.LOG_MODELEVEL.LOG_LVL_NORMAL1,"Start--->");
				if (IsEncrypt) {
					tmpStr = "Encryption().Flg=" + Convert.ToString(procFlg);
				}
				else {
					tmpStr = "decryption().Flg=" + Convert.ToString(procFlg);
				}
				me.NtLogOut((int)ComConst.AbComConst.LOG_MODELEVEL.LOG_LVL_NORMAL2,tmpStr);			// ログ出力

				if (inString == null || inString == "") {
					me.SetParameter(EllerenException.OUT_MODE_ERROUT, "Input string is 0 byte.");
					throw me;
				}

				byte[] code = null;
				byte[] tmpByte = null;
				if (IsEncrypt) {
					tmpByte = Encoding.UTF8.GetBytes(inString);
				}
				else {
					// Base64 decoding runs before the key is derived, so malformed input fails
					// without calling GetCodeInfo.
					tmpByte = Convert.FromBase64String(inString);
				}

				StringBuilder outKey = new StringBuilder(ComConst.AbComConst.CODE_MAX_KEY_SIZE);
				StringBuilder outIV = new StringBuilder(ComConst.AbComConst.CODE_MAX_IV_SIZE);
				if (procFlg == ComConst.AbComConst.CODE_FLG1_NW) {				// 処理キー
					InitKey = ComConst.AbComConst.CODE_SEED_IV1;
					Key		= ComConst.AbComConst.CODE_SEED_KEY1;
				}
				else if (procFlg == ComConst.AbComConst.CODE_FLG2_KEY){				// 暗号化キー
					InitKey = ComConst.AbComConst.CODE_SEED_IV2;
					Key		= ComConst.AbComConst.CODE_SEED_KEY2;
				}
				else {
					InitKey = ComConst.AbComConst.CODE_SEED_IV3;
					Key		= ComConst.AbComConst.CODE_SEED_KEY3;
				}

				// Reloaded from the constants on each call because CreateCodeNumber changes them
				// in place.
				procCodeNum1 = ComConst.AbComConst.NT_SEC_KEY_CODE_A;
				procCodeNum2 = ComConst.AbComConst.NT_SEC_KEY_CODE_B;
				CreateCodeNumber(ComConst.AbComConst.NT_SEC_KEY_CREATE_CREATE,
														 ref procCodeNum1, ref procCodeNum2);
				if(NtComDllCtrl.GetCodeInfo( procCodeNum1,  procCodeNum2,  procFlg, Key,  InitKey, outKey, outIV)
						== ComConst.AbComConst.NT_FAILED) {
					tmpStr = "Function error(GetCodeInfo)";
					me.SetParameter(EllerenException.OUT_MODE_ERROUT, tmpStr);
					throw me;
				}

				// The key and IV are fitted the same way as in Initialize.
				RijndaelManaged aesManaged = new RijndaelManaged();
				aesManaged.Key = getBytesArray(Encoding.UTF8.GetBytes(outKey.ToString()), aesManaged.Key.Length);
				aesManaged.IV = getBytesArray(Encoding.UTF8.GetBytes(outIV.ToString()), aesManaged.IV.Length);

				// コード処理
				using (MemoryStream msEncrypt = new MemoryStream()) {
					// Encode
					if (IsEncrypt) {
						using(CryptoStream encryptStream = new CryptoStream(msEncrypt, aesManaged.CreateEncryptor(), CryptoStreamMode.Write)) {
							encryptStream.Write(tmpByte, 0, tmpByte.Length);
							encryptStream.FlushFinalBlock();
							code = msEncrypt.ToArray();
						}
					}
					else {
						using(CryptoStream encryptStream = new CryptoStream(msEncrypt, aesManaged.CreateDecryptor(), CryptoStreamMode.Write)) {
							encryptStream.Write(tmpByte, 0, tmpByte.Length);
							encryptStream.FlushFinalBlock();
							code = msEncrypt.ToArray();
						}
					}
				}

				if (IsEncrypt) {
					outString = Convert.ToBase64String(code);
				}
				else {
					outString = Encoding.UTF8.GetString(code);
				}
				ret = true;
			}
			catch (EllerenException ex) {
				ex.NtOutwithMode() ;
			}
			catch(Exception ez) {
				me.SetParameter(ez.Message);
				me.NtErrOutWithDialog();
			}
			finally {
				me.NtLogOut((int)ComConst.AbComConst.LOG_MODELEVEL.LOG_LVL_NORMAL1,"End <---");
			}
			return ret;
		}
				
		/// <summary>
		///	暗号キー数字作成
		/// </summary>
		/// <param name="procID">処理フラグ：操作コード
		///	NT_KEY_CREATE_CREATE:	作成処理(暗号キー数字ファイルにない場合)
		///	NT_KEY_CREATE_PRN:		印刷
		///	NT_KEY_CREATE_CUT:		切り取り
		///	NT_KEY_CREATE_WIN:		終了
		///</param>
		/// <param name="key1Number">入力のキー1数値, 暗号キー数字フィクスを加工されたキー1数値</param>
		/// <param name="key2Number">入力のキー2数値, 暗号キー数字フィクスを加工されたキー2数値</param>
		///	<code>
		///処理の説明：
		///暗号キー数字フィクスを取得した上、指定されたルールで、プロセスを識別するキー2組を生成する。
		///　ルールの詳細は「暗号キー数字作成処理概要」参考。
		///</code>
		public static void CreateCodeNumber(int procID, ref int key1Number, ref int key2Number)
		{
			// Changes both numbers in place by a rule chosen by procID, parsing the decimal
			// strings k1 to k9 as operands. Under CREATE, key1 gains 1234 and key2 is divided by
			// 13 with the remainder dropped: key1 100 and key2 260 become 1334 and 20. An unknown
			// procID sets both numbers to 0.
			string k1 = "1234";
			string k2 = "13";
			string k3 = "1992";
			string k4 = "7";
			string k5 = "1213";
			string k6 = "4";
			string k7 = "1046";
			string k8 = "1";
			string k9 = "11";

			if (procID == ComConst.AbComConst.NT_SEC_KEY_CREATE_CREATE) {
				key1Number		= key1Number + Convert.ToInt32(k1,10);
				// Integer division truncates toward zero, so key2 25 becomes 1 and key2 12 becomes
				// 0.
				key2Number	= key2Number / Convert.ToInt32(k2,10);
			}
			else if (procID == ComConst.AbComConst.NT_SEC_KEY_CREATE_PRN) {
				key1Number		= key1Number - Convert.ToInt32(k3,10);
				key2Number	= key2Number / Convert.ToInt32(k4,10);
			}
			else if (procID == ComConst.AbComConst.NT_SEC_KEY_CREATE_CUT) {
				key1Number		= key1Number - Convert.ToInt32(k5,10);
				key2Number	= key2Number * Convert.ToInt32(k6,10);
			}
			else if (procID == ComConst.AbComConst.NT_SEC_KEY_CREATE_WIN) {
				// WIN multiplies before adding 1: key1 3 becomes 3 × 1046 + 1 = 3139.
				key1Number		= key1Number * Convert.ToInt32(k7,10);
				key1Number		= key1Number + Convert.ToInt32(k8,10);
				key2Number	= key2Number * Convert.ToInt32(k9,10);
			}
			else {
				key1Number		= 0;
				key2Number	= 0;
			}
		}

		/// <summary>
		/// IV値、Key値のサイズに合わせるための対応
		/// </summary>
		/// <param name="bytes">入力文字列</param>
		/// <param name="size">Initial Vector又はKeyのサイズ</param>
		/// <returns>指定されたサイズになる文字列のByte型配列</returns>
		private static byte[] getBytesArray(byte[] bytes, int size) {
			// Always returns exactly size bytes. Input of size bytes or fewer is copied to the
			// front and the rest stays zero, so 5 bytes into 16 leaves 11 zeros. Longer input is
			// folded: byte i is XORed into position i mod size, so with 20 bytes into 16, bytes 16
			// to 19 are XORed onto positions 0 to 3.
			byte[] retCode = new byte[size];
			if (bytes.Length <= size) {
				for (int i = 0;i < bytes.Length ;i++ ) {
					retCode[i] = bytes[i];
				}
			}
			else {
				int j = 0;
				for (int i = 0;i < bytes.Length ;i++ ) {
					// retCode starts as all zero bytes, so the first pass copies the input and
					// later passes XOR onto it.
					retCode[j++] ^= bytes[i];
					if (j >= retCode.Length) {
						j = 0;
					}
				}
			}
			return retCode;
		}
		/// <summary>
		/// パラメータ情報の有無チェック
		/// </summary>
		/// <param name="checkedStr">チェック対象文字列</param>
		/// <param name="initStr">チェック対象文字列の初期値</param>
		/// <returns></returns>
		private static bool IsDataExist(string checkedStr, string initStr) {
			bool ret = false;
			EllerenException me = new EllerenException("CodeCtrl(IsDataExist)");
			try {
				me.NtLogOut((int)ComConst.AbComConst.LOG_MODELEVEL.LOG_LVL_NORMAL1,"Start--->");
				// CompareTo is a culture-sensitive comparison, not an ordinal one. A null initStr
				// never matches a non-null string.
				if (checkedStr == null || checkedStr.Length == 0 || checkedStr.CompareTo(initStr) == 0) {
					ret = false;
				}
				else {
					ret = true;
				}
			}
			catch (EllerenException ex) {
				ex.NtOutwithMode();
			}
			catch(Exception ez) {
				me.SetParameter(ez.Message);
				me.NtErrOutWithDialog();
			}
			finally {
				me.NtLogOut((int)ComConst.AbComConst.LOG_MODELEVEL.LOG_LVL_NORMAL1,"End <---");
			}
			return ret;
		}
		/// <summary>
		/// 送信データ暗号化処理
		/// </summary>
		/// <param name="inputStr"></param>
		/// <param name="inputSetInit"></param>
		/// <param name="output"></param>
		/// <returns></returns>
		public static bool EncryParam2NW(string inputStr, string inputSetInit, ref string output) {
			// Static version of EncryptParam2Nw built on CodeString, which derives each key per
			// call. CodeString reports its own errors and returns false, and this method then
			// turns that result into its own decryption or encryption error.
			bool ret = false;
			string tempDecy = null;
			EllerenException me = new EllerenException("CodeCtrl(EncryParam2NW)");
			try {
				me.NtLogOut((int)ComConst.AbComConst.LOG_MODELEVEL.LOG_LVL_NORMAL1,"Start--->");
				// output is a ref parameter, so it is cleared at the start even when the caller
				// passed a value.
				output = null;
				if (!IsDataExist(inputStr, inputSetInit)) { //パラメータが存在しないのでExceptionを返却
					me.SetParameter(EllerenException.OUT_MODE_ERROUT, "Data is not exist."); 
					throw me;
				}
				if (!CodeCtrl.CodeString(false, ComConst.AbComConst.CODE_FLG3_PARAM, inputStr, out tempDecy)) {	//内部パラメータ値複合化
					me.SetParameter(EllerenException.OUT_MODE_ERROUT, "Data decryption error.");
					throw me;
				}
				if (!CodeCtrl.CodeString(true, ComConst.AbComConst.CODE_FLG1_NW, tempDecy, out output)) {	//内部パラメータ値暗号化
					me.SetParameter(EllerenException.OUT_MODE_ERROUT, "Data encryption error.");
					throw me;
				}
				ret = true;
			}
			catch (EllerenException ex) {
				ex.NtOutwithMode();
			}
			catch(Exception ez) {
				me.SetParameter(ez.Message);
				me.NtErrOutWithDialog();
			}
			finally {
				me.NtLogOut((int)ComConst.AbComConst.LOG_MODELEVEL.LOG_LVL_NORMAL1,"End <---");
			}
			return ret;
		}
		/// <summary>
		/// 受信したデータの復号処理
		/// </summary>
		/// <param name="inputStr">処理前の文字列（暗号化済）</param>
		/// <param name="outputDecry">処理後の文字列（復号済）</param>
		/// <returns></returns>
		public static bool DecryNW2Param(string inputStr, ref string outputDecry )
		{
			// Static counterpart of DecryNw2Param. outputDecry is set to null first and then
			// filled by CodeString with the network key set.
			bool ret = false;
			EllerenException me = new EllerenException("CodeCtrl(DecryNW2Param(arg2))");
			try {
				me.NtLogOut((int)ComConst.AbComConst.LOG_MODELEVEL.LOG_LVL_NORMAL1,"Start--->");
				outputDecry = null;
				if (!IsDataExist(inputStr, "")) { //パラメータが存在しないのでExceptionを返却
					me.SetParameter(EllerenException.OUT_MODE_ERROUT, "Data is not exist."); 
					throw me;
				}
				if (!CodeCtrl.CodeString(false, ComConst.AbComConst.CODE_FLG1_NW, inputStr, out outputDecry)) {		//内部パラメータ値復号化
					me.SetParameter(EllerenException.OUT_MODE_ERROUT, "Data decryption error.");
					throw me;
				}
				ret = true;
			}
			catch(EllerenException ex) {
				ex.NtOutwithMode();
			}
			catch(Exception ez) {
				me.SetParameter(ez.Message);
				me.NtErrOutWithDialog();
			}
			finally {
				me.NtLogOut((int)ComConst.AbComConst.LOG_MODELEVEL.LOG_LVL_NORMAL1,"End <---");
			}
			return ret;
		}
		/// <summary>
		/// 受信したデータの復号処理
		/// </summary>
		/// <param name="inputStr">処理前の文字列（暗号化済）</param>
		/// <param name="outputDecry">処理後の文字列（復号済）</param>
		/// <param name="outputEncry">処理後の文字列（暗号済）</param>
		/// <returns></returns>
		public static bool DecryNW2Param(string inputStr, ref string outputDecry, ref string outputEncry )
		{
			// Decrypts with the two-argument overload, then encrypts the plain text again under
			// the parameter key set, the reverse of EncryParam2NW. Callers get both the plain text
			// and a parameter-encrypted copy. If decryption fails, that overload has already
			// reported it, and this method returns false with outputEncry null.
			bool ret = false;
			EllerenException me = new EllerenException("CodeCtrl(DecryNW2Param(arg3))") ;
			try {
				me.NtLogOut((int)ComConst.AbComConst.LOG_MODELEVEL.LOG_LVL_NORMAL1,"Start--->");
				outputEncry = null;
				if (DecryNW2Param(inputStr, ref outputDecry)) {
					if (!CodeCtrl.CodeString(true, ComConst.AbComConst.CODE_FLG3_PARAM, outputDecry, out outputEncry)) {		//内部パラメータ値暗号化
						me.SetParameter(EllerenException.OUT_MODE_ERROUT, "Data encryption error.");
						throw me;
					}
					ret = true;
				}
			}
			catch(EllerenException ex) {
				ex.NtOutwithMode();
			}
			catch(Exception ez) {
				me.SetParameter(ez.Message);
				me.NtErrOutWithDialog();
			}
			finally {
				me.NtLogOut((int)ComConst.AbComConst.LOG_MODELEVEL.LOG_LVL_NORMAL1,"End <---");
			}
			return ret;
		}
		#endregion
	}
}
