/*
 * Reads and stores a notice date per store code and asks a server whether a newer one exists. Each
 * public method catches its own exceptions, keeps the last one in the exception property and
 * reports failure through its return value (null, 1 or 4) rather than throwing. judgmentNewInfo
 * drives the main flow: it reads the stored date with getNewDateRegist, seeds ten zeros when none
 * is stored, queries the server through getInformation and saves a larger server date with
 * setNewDateRegist. The request, response and registry key fields are replaced by each call.
 */
using Microsoft.VisualBasic.CompilerServices;
using Microsoft.Win32;
using System;
using System.IO;
using System.Net;
using System.Text;

namespace INFORMATION
{
  public class ClsGETINFO : IDisposable
  {
    private const string REG_PATH = "SOFTWARE\\EVRIFEN\\QUATEREN";
    private const string SEPARATE = "\\";
    private const string INFODATE = "INFODATE";
    private string url;
    private string inipath;
    private HttpWebRequest objWebReq;
    private HttpWebResponse objWebRes;
    private RegistryKey objRegKey;
    /// <summary>
    /// Holds only the most recent caught exception; constructors reset it to null, but later
    /// successful calls leave an older one in place.
    /// </summary>
    private System.Exception objException;

    public System.Exception exception
    {
      get
      {
        return this.objException;
      }
      set
      {
        this.objException = value;
      }
    }

    /// <summary>
    /// If creating the request fails, objWebReq stays null and the exception is recorded instead of
    /// being thrown.
    /// </summary>
    public ClsGETINFO()
    {
      this.objException = (Exception) null;
      this.url = "http://www.info-server.example/INFO/newRequest.jsp";
      try
      {
        this.objWebReq = (HttpWebRequest) WebRequest.Create(this.url);
      }
      catch (Exception ex)
      {
        ProjectData.SetProjectError(ex);
        Exception e = ex;
        this.exception = e;
        ProjectData.ClearProjectError();
      }
    }

    public ClsGETINFO(string url)
    {
      this.objException = (Exception) null;
      this.url = url;
      try
      {
        this.objWebReq = (HttpWebRequest) WebRequest.Create(url);
      }
      catch (Exception ex)
      {
        ProjectData.SetProjectError(ex);
        Exception e = ex;
        this.exception = e;
        ProjectData.ClearProjectError();
      }
    }

    /// <summary>
    /// A non-empty URL entry in the ini file's quateRen section overrides the url argument; an
    /// empty or absent entry keeps the argument.
    /// </summary>
    public ClsGETINFO(string url, string inipath)
    {
      this.objException = (Exception) null;
      this.url = url;
      this.inipath = inipath;
      try
      {
        StringBuilder sb = new StringBuilder(1024);
        string section = "quateRen";
        string key = "URL";
        string defaultValue = string.Empty;
        
        // The empty default comes back when the entry is missing, and the value read is capped by
        // the 1024-character buffer.
        ClsIniFileHandler.GetPrivateProfileString(ref section, ref key, ref defaultValue, sb, sb.Capacity, ref inipath);
        
        if (Operators.CompareString(sb.ToString(), string.Empty, false) != 0)
        {
          url = sb.ToString();
          this.url = sb.ToString();
        }
        this.objWebReq = (HttpWebRequest) WebRequest.Create(url);
      }
      catch (Exception ex)
      {
        ProjectData.SetProjectError(ex);
        Exception e = ex;
        this.exception = e;
        ProjectData.ClearProjectError();
      }
    }
    
    /*
      * メソッド(内部):新お知らせ日付登録
      * @param syacode  自社店コード
      * @param newDate  お知らせ日付
      * @return	登録結果(0:正常 1:異常)
      */
    public  int setNewDateRegist(string syacode, string newDate)
    {
      // Returns 0 on success and 1 on failure; a missing subkey leaves objRegKey null, so SetValue
      // throws and the result is 1.
      int num = 0;
      try
      {
        this.setRegistryKey(syacode);
        this.objRegKey.SetValue("INFODATE",  newDate);
      }
      catch (Exception ex)
      {
        ProjectData.SetProjectError(ex);
        Exception e = ex;
        this.exception = e;
        num = 1;
        ProjectData.ClearProjectError();
      }
      return num;
    }

    
    /*
     * メソッド(内部):新お知らせ日付取得
     * @param syacode  自社店コード
     * @return	取得した新お知らせ日付
     */
    public  string getNewDateRegist(string syacode)
    {
      string nullable = null;
      try
      {
        this.setRegistryKey(syacode);
        // If the key cannot be opened the exception is caught and null is returned, which
        // judgmentNewInfo treats as no stored date.
        nullable = Conversions.ToString(this.objRegKey.GetValue("INFODATE"));
      }
      catch (Exception ex)
      {
        ProjectData.SetProjectError(ex);
        Exception e = ex;
        this.exception = e;
        ProjectData.ClearProjectError();
      }
      return nullable;
    }
    
    /*
      * メソッド(内部):リクエスト取得処理
      * @param syacode  自社店コード
      * @param toricode 仕入先コード
      * @param newDate  お知らせ日付
      * @param version  バージョン
      * @return	取得したレスポンスの文字列
      */
    public  string getInformation(string syacode, string toricode, string newDate, string version)
    {
      // Returns the Shift-JIS decoded body, or null when syacode or newDate is empty or the
      // request fails.
      string str = string.Empty;
      Stream stream;
      string end = (string) null;
      try
      {
        // The random value is sent as parameter R; for example syacode 001, toricode 9, newDate
        // 0000000000, version 1 and random 42 append
        // ?SYA_CODE=001&TORI_CODE=9&INFO_DATE=0000000000&VERSION=1&R=42 to the stored url.
        string text = new Random().Next().ToString();
        if (Operators.CompareString(syacode, string.Empty, false) == 0 |
            Operators.CompareString(newDate, string.Empty, false) == 0 |
            Operators.CompareString(text, string.Empty, false) == 0)
          return (string) null;
        str = str + "?";
        string  strUri = str + "SYA_CODE=" + syacode;
        string  strUri1 = strUri + "&";
        string  strUri2 = strUri1 + "TORI_CODE=" + toricode;
        string  strUri3 = strUri2 + "&";
        string  strUri4 = strUri3 + "INFO_DATE=" + newDate;
        string  strUri5 = strUri4 + "&";
        string  strUri6 = strUri5 + "VERSION=" + version;
        string  strUri7 = strUri6 + "&";
        string  uri = strUri7 + "R=" + text;
        // This replaces any request the constructor created, so from the constructor only the url
        // is used here.
        this.objWebReq = (HttpWebRequest) WebRequest.Create(Conversions.ToString(Operators.AddObject((object) this.url, (object) uri)));
        this.objWebRes = (HttpWebResponse) this.objWebReq.GetResponse();
        stream = this.objWebRes.GetResponseStream();
        Encoding encoding = Encoding.GetEncoding("shift-jis");
        end = new StreamReader(stream, encoding).ReadToEnd();
        this.objWebRes.Close();
      }
      catch (Exception ex)
      {
        ProjectData.SetProjectError(ex);
        Exception e = ex;
        this.exception = e;
        ProjectData.ClearProjectError();
      }
      return end;
    }
    
    /*
      * メソッド(内部):新お知らせ判定処理
      * @param syacode  自社店コード
      * @param toricode 仕入先コード
      * @param version  バージョン
      * @return	新お知らせ有無(0:お知らせ無 1:新お知らせ有 4:異常)
      */
    public int judgmentNewInfo(string syacode, string toricode, string version)
    {
      // Returns 0 when the server date is not newer, 1 after saving a newer one, and 4 on any
      // failure.
      int num1 = 0;
      try
      {
        string  newDateRegist = this.getNewDateRegist(syacode);
        if (newDateRegist == null)
        {
          // With no stored date, ten zeros are saved and sent, so any positive server value counts
          // as new.
          if (this.setNewDateRegist(syacode, "0000000000") == 1)
          {
            num1 = 4;
            return num1;
          }
          newDateRegist = "0000000000";
        }
        string  information = this.getInformation(syacode, toricode, newDateRegist, version);
        if (information == null)
        {
          num1 = 4;
          return num1;
        }
        // Both values are compared as integers: stored 1000000005 against server 1000000007 saves
        // the server value and returns 1. A non-numeric response, or a ten-digit value above the
        // int maximum of 2147483647, throws and gives 4.
        if (Conversions.ToInteger(newDateRegist) < Conversions.ToInteger(information))
        {
          if (this.setNewDateRegist(syacode, information) == 1)
          {
            num1 = 4;
            return num1;
          }
          num1 = 1;
        }
      }
      catch (Exception ex)
      {
        ProjectData.SetProjectError(ex);
        Exception e = ex;
        this.exception = e;
        num1 = 4;
        ProjectData.ClearProjectError();
      }
      return num1;
    }
    
    /*
      * メソッド(内部):サーバー接続テスト
      * @param url     サーバーURL
      * @return	サーバー接続テスト結果
      */
    public  int connectTest(string url)
    {
      // Returns 0 when any response arrives and 1 otherwise; GetResponse throws on error status
      // codes, so those also give 1.
      int num = 0;
      try
      {
        this.objWebReq = (HttpWebRequest) WebRequest.Create(url);
        this.objWebRes = (HttpWebResponse) this.objWebReq.GetResponse();
        this.objWebRes.Close();
      }
      catch (Exception ex)
      {
        ProjectData.SetProjectError(ex);
        Exception e = ex;
        this.exception = e;
        num = 1;
        ProjectData.ClearProjectError();
      }
      return num;
    }
    
    /*
      * メソッド(内部):リクエスト取得処理
      * @param url     サーバーURL
      * @return	取得したレスポンスの文字列
      */
    public  string getBody(string url)
    {
      // Same fetch and Shift-JIS decoding as getInformation, but for a caller-given url with no
      // query appended; returns null on failure.
      Stream stream;
      string end = (string) null;
      try
      {
        this.objWebReq = (HttpWebRequest) WebRequest.Create(url);
        this.objWebRes = (HttpWebResponse) this.objWebReq.GetResponse();
        stream = this.objWebRes.GetResponseStream();
        Encoding encoding = Encoding.GetEncoding("shift-jis");
        end = new StreamReader(stream, encoding).ReadToEnd();
        this.objWebRes.Close();
      }
      catch (Exception ex)
      {
        ProjectData.SetProjectError(ex);
        Exception e = ex;
        this.exception = e;
        ProjectData.ClearProjectError();
      }
      return end;
    }

    /// <summary>
    /// Opens the store's subkey under HKEY_LOCAL_MACHINE with write access into objRegKey; when the
    /// subkey does not exist OpenSubKey yields null, so the caller's later use throws.
    /// </summary>
    private void setRegistryKey(string syacode)
    {
      string  str = null;
      try
      {
        if (Operators.CompareString(syacode, string.Empty, false) != 0)
          str = "SOFTWARE\\EVRIFEN\\QUATEREN\\" + syacode;
        RegistryKey localMachine = Registry.LocalMachine;
        this.objRegKey = localMachine;
        this.objRegKey = localMachine.OpenSubKey(str, true);
      }
      catch (Exception ex)
      {
        ProjectData.SetProjectError(ex);
        Exception e = ex;
        this.exception = e;
        ProjectData.ClearProjectError();
      }
    }

    public void Dispose()
    {
    }
  
  }
}
