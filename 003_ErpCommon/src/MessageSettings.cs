/*
 * Serializable data holder for a message's text, subject, delivery mode, config and template IDs,
 * custom flag, addresses and priority, with no behaviour.
 */
using System;
using HelperLib;
using ErpModel;
using Erp.Common;
using HelperLib.DAL;
using HelperLib.Data;
using HelperLib.Extensions;
namespace Erp.Common
{
  [Serializable]
  public class MessageSettings
  {
      public string MessageText;
      public string MessageSubject;

    public MessageMode Mode;
    public string ConfigID;
    public string TemplateID;
    public bool Custom = false;

    public String From;
    public String To;
    public String CC;
    public String Bcc;
    public bool HighPriority;
  }
}
