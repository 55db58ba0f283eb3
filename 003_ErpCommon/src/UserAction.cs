/*
 * Serializable description of an action a user can take, with its display name, who took it, a
 * validation flag and a result dictionary.
 */
using System;
using System.Collections.Generic;
using HelperLib.Extensions;

namespace Erp.Common
{
  [Serializable]
  public class UserAction
  {
    public string ActionName { get; set; }
    public string DisplayName { get; set; }
    public string ActionTakenBy { get; set; }
    public bool RequiresValidation { get; set; }

    public Dictionary<string, Object> ActionResult { get; set; }

    public UserAction()
    {

    }

    public UserAction(string action)
    {
      // With only an action name, both names get the same value.
      DisplayName = ActionName = action;
    }

    public UserAction(string action, string displayName)
    {
      ActionName = action;
      // A blank display name falls back to the action name.
      DisplayName = (displayName.IsBlank()) ? ActionName : displayName;
    }

    public UserAction(string action, string displayName, bool requiresValidation)
    {
      ActionName = action;
      DisplayName = (displayName.IsBlank()) ? ActionName : displayName;
      RequiresValidation = requiresValidation;

    }

  }
}
