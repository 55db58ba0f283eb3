/*
 * Exercises the workflow script activities by building small XAML workflows through ErpHost and
 * reading their out-arguments from the returned dictionary. One test checks formula evaluation,
 * including writing a changed variable back and reporting a script failure. The other checks that
 * FireSQL changes rows, that ReadValueFromDB reads an aggregate back, and that a failing statement
 * yields false plus a message.
 */
using System.Collections.Generic;
using Xunit;

namespace ErpCommon.Tests
{
    [Collection("erp")]
    public class ScriptTests
    {
        readonly ErpHost _h;
        public ScriptTests(ErpHost h) { _h = h; }

        [Fact]
        public void FormulaComputesAndMayChangeVariables()
        {
            // Amount starts at 10, the script makes it 15 and returns 30, and AllowPropertyChanges
            // lets the new 15 reach A through the Assign; the last formula names an undeclared
            // variable, so it fails.
            var o = _h.Run("<x:Property Name=\"R\" Type=\"OutArgument(x:Int32)\" /><x:Property Name=\"A\" Type=\"OutArgument(x:Int32)\" /><x:Property Name=\"Err\" Type=\"OutArgument(x:String)\" />",
                "<Variable x:TypeArguments=\"x:Int32\" Name=\"Amount\" Default=\"10\" />",
                "<m:EvalFormula x:TypeArguments=\"x:Int32\" Script=\"Amount = Amount + 5; return Amount * 2;\" AllowPropertyChanges=\"True\" Result=\"[R]\" />" +
                "<Assign To=\"[A]\" Value=\"[Amount]\" />" +
                "<m:EvalFormula x:TypeArguments=\"x:Int32\" Script=\"return Amont;\" ErrorMessage=\"[Err]\" />");
            Assert.Equal(30, o["R"]);
            Assert.Equal(15, o["A"]);
            Assert.Contains("Script error", (string)o["Err"]);
        }

        [Fact]
        public void FireSqlRunsTheScriptAndReadValueReadsIt()
        {
            // The two Kochi rows hold 5 and 7, which the update turns into 50 and 70, so the sum
            // read back is 120.
            _h.Exec("insert into tst_Customer (Customer_Pid, Name, City, Company_Fid, Amount) values ('S1', 'Sun', 'Kochi', 1, 5), ('S2', 'Sea', 'Kochi', 1, 7)");
            var o = _h.Run("<x:Property Name=\"Ok\" Type=\"OutArgument(x:Boolean)\" /><x:Property Name=\"Total\" Type=\"OutArgument(x:Int32)\" />" +
                           "<x:Property Name=\"Bad\" Type=\"OutArgument(x:Boolean)\" /><x:Property Name=\"BadErr\" Type=\"OutArgument(x:String)\" />", "",
                "<m:FireSQL Script=\"update tst_Customer set Amount = Amount * 10 where City = 'Kochi'\" Result=\"[Ok]\" />" +
                "<m:ReadValueFromDB x:TypeArguments=\"x:Int32\" Script=\"select sum(Amount) from tst_Customer where City = 'Kochi'\" Result=\"[Total]\" />" +
                "<m:FireSQL Script=\"update no_such_table set x = 1\" Result=\"[Bad]\" ErrorMessage=\"[BadErr]\" />");
            Assert.Equal(true, o["Ok"]);
            Assert.Equal(120, o["Total"]);
            // The statement on a missing table makes FireSQL give false and fill ErrorMessage
            // rather than stop the run, since the outputs still come back.
            Assert.Equal(false, o["Bad"]);
            Assert.NotEqual("", o["BadErr"]);
        }
    }
}
