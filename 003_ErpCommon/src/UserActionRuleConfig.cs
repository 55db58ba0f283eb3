/*
 * Serializable rule configuration with a default name, decision priority list, specific-decision
 * name and two rule objects.
 */
using System;
using HelperLib;
using HelperLib.DAL;
using HelperLib.Data;
using HelperLib.Extensions;
using ErpModel;
using System.Runtime.Serialization;

namespace Erp.Common
{
  /// <summary>
  /// These values must be set when request came
  /// </summary>

  [Serializable]
  public class UserActionRuleConfig
  {
      [OptionalField]
    public string Default_Name;
      public String[] DecisionPriority { get; set; }
      public String SpecificDecisionOccurs_Name { get; set; }

      public UserActionRule1 Rule1 { get; set; }
      public UserActionRule2 Rule2 { get; set; }

      /// <summary>
      /// Runs before the fields are filled, so data without the OptionalField Default_Name gives ""
      /// instead of null.
      /// </summary>
      [System.Runtime.Serialization.OnDeserializing]
      void OnDeserialize(StreamingContext sc)
      {
          Default_Name = "";
      }


      
  }
}
