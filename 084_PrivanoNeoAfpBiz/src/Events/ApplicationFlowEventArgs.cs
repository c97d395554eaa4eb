using System;

namespace Privano.Neo.Afp.Biz.Events
{
  using Privano.Neo.Afp.Biz.Entities;

  /// <summary>
  /// 應用程式流程執行事件引數
  /// </summary>
  public class ApplicationFlowEventArgs : EventArgs
  {
    #region 屬性宣告

    /// <summary>
    /// 流程名稱
    /// </summary>
    public string Name { get; protected set; }

    /// <summary>
    /// 應用程式名稱
    /// </summary>
    public string ApplicationName { get; protected set; }

    /// <summary>
    /// 位置
    /// </summary>
    public int Position { get; protected set; }

    /// <summary>
    /// 執行狀態
    /// </summary>
    public StatusIconIndex Status { get; protected set; }

    /// <summary>
    /// 報回碼
    /// </summary>
    public int ReturnCode { get; protected set; }

    /// <summary>
    /// 訊息
    /// </summary>
    public string Message { get; protected set; }

    #endregion

    #region 建構函式宣告

    /// <summary>
    /// 受保護的預設建構函式
    /// </summary>
    protected ApplicationFlowEventArgs() : this(string.Empty, string.Empty, -1, 0, string.Empty, StatusIconIndex.Standing)
    {
    }

    /// <summary>
    /// 應用程式流程執行事件
    /// </summary>
    /// <param name="name">流程名稱</param>
    /// <param name="rc">報回碼</param>
    public ApplicationFlowEventArgs(string name, int rc) : this(name, string.Empty, -1, rc, string.Empty, StatusIconIndex.Standing)
    {
    }

    /// <summary>
    /// 應用程式流程執行事件
    /// </summary>
    /// <param name="name">流程名稱</param>
    /// <param name="rc">報回碼</param>
    /// <param name="index">執行狀態</param>
    public ApplicationFlowEventArgs(string name, int rc, StatusIconIndex index) : this(name, string.Empty, -1, rc, string.Empty, index)
    {
    }

    /// <summary>
    /// 應用程式流程執行事件
    /// </summary>
    /// <param name="name">流程名稱</param>
    /// <param name="message">訊息</param>
    public ApplicationFlowEventArgs(string name, string message) : this(name, string.Empty, -1, message, StatusIconIndex.Standing)
    {
    }

    /// <summary>
    /// 應用程式流程執行事件
    /// </summary>
    /// <param name="name">流程名稱</param>
    /// <param name="message">訊息</param>
    /// <param name="index">執行狀態</param>
    public ApplicationFlowEventArgs(string name, string message, StatusIconIndex index) : this(name, string.Empty, -1, 0, message, index)
    {
    }

    /// <summary>
    /// 應用程式流程執行事件
    /// </summary>
    /// <param name="name">流程名稱</param>
    /// <param name="applicationName">應用程式名稱</param>
    /// <param name="pos">位置</param>
    /// <param name="rc">報回碼</param>
    public ApplicationFlowEventArgs(string name, string applicationName, int pos, int rc) : this(name, applicationName, pos, rc, string.Empty, StatusIconIndex.Standing)
    {
    }

    /// <summary>
    /// 應用程式流程執行事件
    /// </summary>
    /// <param name="name">流程名稱</param>
    /// <param name="applicationName">應用程式名稱</param>
    /// <param name="pos">位置</param>
    /// <param name="rc">報回碼</param>
    /// <param name="index">執行狀態</param>
    public ApplicationFlowEventArgs(string name, string applicationName, int pos, int rc, StatusIconIndex index) : this(name, applicationName, pos, rc, string.Empty, index)
    {
    }

    /// <summary>
    /// 應用程式流程執行事件
    /// </summary>
    /// <param name="name">流程名稱</param>
    /// <param name="applicationName">應用程式名稱</param>
    /// <param name="pos">位置</param>
    /// <param name="message">訊息</param>
    public ApplicationFlowEventArgs(string name, string applicationName, int pos, string message) : this(name, applicationName, pos, 0, message, StatusIconIndex.Standing)
    {
    }

    /// <summary>
    /// 應用程式流程執行事件
    /// </summary>
    /// <param name="name">流程名稱</param>
    /// <param name="applicationName">應用程式名稱</param>
    /// <param name="pos">位置</param>
    /// <param name="message">訊息</param>
    /// <param name="index">執行狀態</param>
    public ApplicationFlowEventArgs(string name, string applicationName, int pos, string message, StatusIconIndex index) : this(name, applicationName, pos, 0, message, index)
    {
    }

    /// <summary>
    /// 應用程式流程執行事件
    /// </summary>
    /// <param name="name">流程名稱</param>
    /// <param name="applicationName">應用程式名稱</param>
    /// <param name="pos">位置</param>
    /// <param name="rc">報回碼</param>
    /// <param name="message">訊息</param>
    public ApplicationFlowEventArgs(string name, string applicationName, int pos, int rc, string message) : this(name, applicationName, pos, rc, message, StatusIconIndex.Standing)
    {
    }

    /// <summary>
    /// 應用程式流程執行事件
    /// </summary>
    /// <param name="name">流程名稱</param>
    /// <param name="applicationName">應用程式名稱</param>
    /// <param name="pos">位置</param>
    /// <param name="rc">報回碼</param>
    /// <param name="message">訊息</param>
    /// <param name="index">執行狀態</param>
    public ApplicationFlowEventArgs(string name, string applicationName, int pos, int rc, string message, StatusIconIndex index)
    {
      // Every other constructor funnels into this one, so members left out there default to an
      // empty application name, position -1, return code 0, an empty message and the Standing
      // status. Position -1 marks an event that is not tied to a step in the flow.
      Name = name;
      ApplicationName = applicationName;
      Position = pos;
      ReturnCode = rc;
      Message = message;
      Status = index;
    }

    #endregion
  }
}
