/*
 * Serializable screen state for a workflow step: available actions, layout XML and ID, token,
 * action inputs, variable mappings and the action taken.
 */
using System;
using System.Collections.Generic;

namespace Erp.Common
{
  [Serializable]
  public class UserInterface
  {
    public List<UserAction> UserActions { get; set; }
    public string LayoutXML { get; set; }
    public String LayoutID { get; set; }
    public String TokenID { get; set; }
    public Dictionary<string, Object> ActionInputs { get; set; }
    public Dictionary<string, string> VariableMappings { get; set; }
    public UserAction ActionTaken { get; set; }

    /// <summary>
    /// Assigns every property by reference, so the list and dictionaries are then shared by both
    /// objects.
    /// </summary>
    public void CopyTo(UserInterface ui)
    {

        ui.UserActions = this.UserActions;
        ui.LayoutXML = this.LayoutXML;
        ui.LayoutID = this.LayoutID;
        ui.ActionInputs = this.ActionInputs;
        ui.VariableMappings = this.VariableMappings;
        ui.TokenID = this.TokenID;
        ui.ActionTaken = this.ActionTaken;
    }

  }
}
