/*
 * Declares the COM-visible IDispatch interface that late-bound callers use to reach general helper
 * methods and properties. Callers bind each member through its DispId, so every number must stay
 * unique and unchanged once clients depend on it.
 */
using System;
using System.Runtime.InteropServices;

namespace melbeDex.Extensions.General
{
    /// <summary>
    /// This Guid is the interface's COM identity, and changing it breaks clients that were
    /// registered against the old value.
    /// </summary>
    [Guid("5C9769FE-DD2A-45C4-AADB-2695653CE98D")]
    [ComVisible(true)]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]

    public interface iGeneralMethods
    {
      [DispId(1)]
      string TestFunction(string sInput);
      [DispId(2)]
      void TestMethod(string sMessage);
      /// <summary>
      /// From here the IDs step by tens from 1000, except 1025, so a new member can take an unused
      /// number without renumbering existing ones.
      /// </summary>
      [DispId(1000)]
      string CreateTempFile(string sFileData);
      [DispId(1010)]
      string LaunchEXE(string sEXEFilenameAndPath, string sArguments, string sFriendlyEXEName);
      /// <summary>
      /// COM callers can only read this property, because it declares no setter.
      /// </summary>
      [DispId(1020)]
      string IPErrorMsg { get; }
      [DispId(1025)]
      string PostError { get; }
      [DispId(1030)]
      string GetLocalIPAddress();
      [DispId(1040)]
      string GetLocalIpAddressAlt();
      [DispId(1050)]
      string UploadMeetResults(string sMeetGUID, string sEventGUID, string sMeetName, string sEventName, string sPostedBy, string sXMLData, bool bSendToTestSite);
      [DispId(1060)]
      string PostLiveScores(string sData, string sID, int lCRC);
      [DispId(1070)]
      void AddInterval();
      [DispId(1080)]
      double AverageInterval();
      [DispId(1090)]
      bool HasInternetAccess();
      [DispId(1100)]
      string CheckTheseRulesForUpdates(string sGovbodyList);
      [DispId(1110)]
      string GetGovBodyRules(string sGovbody);
      [DispId(1120)]
      void PauseProcess(int PauseMilliseconds);
      [DispId(1130)]
      void CheckForUpdates(string licenseUser, string curVersion, bool isSilent);
      [DispId(1140)]
      string ReadIniValue(string iniFile, string section, string key);
      [DispId(1150)]
      bool WriteIniValue(string iniFile, string section, string key, string value);
      [DispId(1160)]
      void DownloadReportDefinitionFile(string appPath, bool isSilent);
      [DispId(1170)]
      string AppSettingRead(string section, string key);
      [DispId(1180)]
      void AppSettingWrite(string section, string key, string keyvalue);
      [DispId(1190)]
      void ImportIniToConfig(string iniFilePath);
      /// <summary>
      /// COM callers can only assign this flag, because it declares no getter.
      /// </summary>
      [DispId(1200)]
      bool IsDevEnvironment { set; }

    }
}
