/*
 * Runs small workflows through the shared ErpHost to check the entity activities: loading and
 * listing, creating, updating and deleting, locking and changing owner. _h.Run and _h.Define take
 * the declared arguments, the variables and the activity XAML; the tests then read tst_Customer
 * and the workflow tables with plain SQL. NewCustomer makes a record per test with a random id.
 * DefineTrigger registers, once, a workflow on tst_Customer whose movement rows Movement counts,
 * to show that a save fired the ADD, EDIT or DELETE trigger.
 */
using System;
using System.Collections.Generic;
using Xunit;

namespace ErpCommon.Tests
{
    [Collection("erp")]
    public class EntityTests
    {
        readonly ErpHost _h;
        public EntityTests(ErpHost h) { _h = h; }

        /// <summary>
        /// Declares the ErpEntity variable c used by most workflows here.
        /// </summary>
        const string Entity = "<Variable x:TypeArguments=\"c:ErpEntity\" Name=\"c\" />";
        /// <summary>
        /// An escaped filter that joins a City condition and a Name condition with and; the listing
        /// test expects it to match two records.
        /// </summary>
        const string Pune = "&lt;filter&gt;&lt;column&gt;&lt;and&gt;&lt;frcolumn column='City' value='Pune'/&gt;&lt;frcolumn column='Name' value='%s%'/&gt;&lt;/and&gt;&lt;/column&gt;&lt;/filter&gt;";

        /// <summary>
        /// Inserts a customer in Mumbai for company 1 with the given owner and IsLocked value. Its
        /// id is X plus eight hex digits of a new GUID, so tests on the shared database do not
        /// reuse rows.
        /// </summary>
        string NewCustomer(string name, int locked = 0, string owner = "U1")
        {
            string id = "X" + Guid.NewGuid().ToString("N").Substring(0, 8);
            _h.Exec("insert into tst_Customer (Customer_Pid, Name, City, Company_Fid, OwnerUser_Fid, IsLocked, Amount) values (@id, @n, 'Mumbai', 1, @o, @l, 1)",
                new Dictionary<string, object> { { "@id", id }, { "@n", name }, { "@o", owner }, { "@l", locked } });
            return id;
        }

        /// <summary>
        /// xUnit makes a new instance per test, so the once-only flag is static; the lock keeps two
        /// calls from both seeing it unset and defining the trigger twice.
        /// </summary>
        static readonly object TriggerLock = new object();
        static bool _triggerDefined;

        /// <summary>A workflow that answers every ADD, EDIT and DELETE of tst_Customer with a movement row named after the cause.</summary>
        void DefineTrigger()
        {
            lock (TriggerLock)
            {
                if (_triggerDefined) return;
                // The last two arguments attach the workflow to tst_Customer for ADD, EDIT and
                // DELETE; it writes a movement whose Action is the TriggerCause it receives.
                _h.Define("<x:Property Name=\"TriggerCause\" Type=\"InArgument(x:String)\" />", "<Variable x:TypeArguments=\"c:ErpEntity\" Name=\"e\" />",
                    "<m:CurrentEntity Result=\"[e]\" /><m:WFMovement ReferenceEntity=\"[e]\" UserID=\"U1\" Action=\"[TriggerCause]\" />",
                    "tst_Customer", "ADD,EDIT,DELETE");
                _triggerDefined = true;
            }
        }

        /// <summary>
        /// Counts the record's movement rows whose Status equals the cause, through _h.Eventually;
        /// each trigger test expects 1.
        /// </summary>
        object Movement(string id, string cause)
        {
            return _h.Eventually("select count(*) from tbl_CORE_workflowaction where referenceid=@id and Status=@s",
                new Dictionary<string, object> { { "@id", id }, { "@s", cause } });
        }

        [Fact]
        public void LoadReadsARecordAndListFiltersRecords()
        {
            // RecordID takes the id and display name joined by |, so C2 loads Bala Stores. The
            // Pune filter's list gives two records, and the first has City Pune.
            var o = _h.Run("<x:Property Name=\"Name\" Type=\"OutArgument(x:String)\" /><x:Property Name=\"Count\" Type=\"OutArgument(x:Int32)\" />" +
                           "<x:Property Name=\"FirstCity\" Type=\"OutArgument(x:String)\" />",
                Entity + "<Variable x:TypeArguments=\"scg:List(c:ErpEntity)\" Name=\"list\" /><Variable x:TypeArguments=\"c:ErpEntity\" Name=\"first\" />",
                "<a:Entity_Load EntityID=\"tst_Customer\" RecordID=\"C2|Bala Stores\" Result=\"[c]\" />" +
                "<Assign To=\"[Name]\" Value='[c(\"Name\")]' />" +
                "<a:Entity_List EntityID=\"tst_Customer\" FilterXML=\"" + Pune + "\" Result=\"[list]\" First=\"[first]\" />" +
                "<Assign To=\"[Count]\" Value=\"[list.Count]\" /><Assign To=\"[FirstCity]\" Value='[first(\"City\")]' />");
            Assert.Equal("Bala Stores", o["Name"]);
            Assert.Equal(2, o["Count"]);
            Assert.Equal("Pune", o["FirstCity"]);
        }

        [Fact]
        public void GridResultIdsListTheirEntityAndRelatedRecordsLoad()
        {
            // A GridResult array whose first item is ENTITY:tst_Customer names the entity and
            // lists ids C1 and C3, so first.EntityName is tst_Customer and Count is 2. Rel, Ch and
            // Multi then load C1's manager, its tst_Contact children and U1's role assignments.
            var o = _h.Run("<x:Property Name=\"Entity\" Type=\"OutArgument(x:String)\" /><x:Property Name=\"Count\" Type=\"OutArgument(x:Int32)\" />" +
                           "<x:Property Name=\"Manager\" Type=\"OutArgument(x:Object)\" /><x:Property Name=\"Contacts\" Type=\"OutArgument(x:Int32)\" />" +
                           "<x:Property Name=\"Roles\" Type=\"OutArgument(x:Int32)\" />",
                Entity + "<Variable x:TypeArguments=\"scg:List(c:ErpEntity)\" Name=\"list\" /><Variable x:TypeArguments=\"c:ErpEntity\" Name=\"u\" />" +
                "<Variable x:TypeArguments=\"c:ErpEntity\" Name=\"first\" />",
                "<a:Entity_List Result=\"[list]\" First=\"[first]\"><a:Entity_List.GridResult><InArgument x:TypeArguments=\"x:Object\"><x:Array Type=\"x:Object\">" +
                "<x:String>ENTITY:tst_Customer</x:String><x:String>C1</x:String><x:String>C3</x:String></x:Array></InArgument></a:Entity_List.GridResult></a:Entity_List>" +
                "<Assign To=\"[Entity]\" Value=\"[first.EntityName]\" /><Assign To=\"[Count]\" Value=\"[list.Count]\" />" +
                "<a:Entity_Load EntityID=\"tst_Customer\" RecordID=\"C1\" Result=\"[c]\" />" +
                "<Assign To=\"[Manager]\" Value='[c.Rel(\"Manager\")(\"FullName\")]' />" +
                "<Assign To=\"[Contacts]\" Value='[c.Ch(\"tst_Contact\").Count]' />" +
                "<a:Entity_Load EntityID=\"tbl_SYS_Users\" RecordID=\"U1\" Result=\"[u]\" /><Assign To=\"[Roles]\" Value='[u.Multi(\"roleassignment\").Count]' />");
            Assert.Equal("tst_Customer", o["Entity"]);
            Assert.Equal(2, o["Count"]);
            Assert.Equal("Usha One", o["Manager"]);
            Assert.Equal(2, o["Contacts"]);
            Assert.Equal(2, o["Roles"]);
        }

        [Fact]
        public void GridResultIdsListAnEntityWhoseTableNameHasASpace()
        {
            // Registers a table whose name has a space in tbl_META_Entities, and its primary key
            // in tbl_META_FieldInfo, so Entity_List can resolve it. Here the GridResult holds
            // plain ids and the entity comes from EntityID.
            _h.Exec("create table [tst Order] (Order_Pid nvarchar(50) not null primary key, Item nvarchar(100))");
            _h.Exec("insert into tbl_META_Entities (Entity_Pid, EntityName) values ('tst Order', 'Order')");
            _h.Exec("insert into tbl_META_FieldInfo (FieldInfo_Pid, TableName, FieldName, FieldType, DataType) values ('tst Order.Order_Pid', 'tst Order', 'Order_Pid', 'PrimaryKey', 'nvarchar')");
            _h.Exec("insert into [tst Order] (Order_Pid, Item) values ('O1', 'Pump'), ('O2', 'Valve')");
            var o = _h.Run("<x:Property Name=\"Count\" Type=\"OutArgument(x:Int32)\" />",
                "<Variable x:TypeArguments=\"scg:List(c:ErpEntity)\" Name=\"list\" />",
                "<a:Entity_List EntityID=\"tst Order\" Result=\"[list]\"><a:Entity_List.GridResult><InArgument x:TypeArguments=\"x:Object\"><x:Array Type=\"x:Object\">" +
                "<x:String>O1</x:String><x:String>O2</x:String></x:Array></InArgument></a:Entity_List.GridResult></a:Entity_List>" +
                "<Assign To=\"[Count]\" Value=\"[list.Count]\" />");
            Assert.Equal(2, o["Count"]);
        }

        [Fact]
        public void CreateSavesWithAutoCodeAndTriggersAddWorkflows()
        {
            DefineTrigger();
            // Entity_Load without RecordID gives an empty record to fill. Entity_Create then sets
            // Company_Fid 1, createdBy U1 and a Code starting with CU, which is returned on the
            // entity too.
            var o = _h.Run("<x:Property Name=\"NewId\" Type=\"OutArgument(x:String)\" /><x:Property Name=\"Code\" Type=\"OutArgument(x:String)\" />", Entity,
                "<a:Entity_Load EntityID=\"tst_Customer\" Result=\"[c]\" />" +
                "<Assign To='[c(\"Name\")]' Value=\"Delta Foods\" /><Assign To='[c(\"City\")]' Value=\"Goa\" />" +
                "<a:Entity_Create ErpEntity=\"[c]\" TriggerWorkflows=\"True\" Result=\"[c]\" />" +
                "<Assign To=\"[NewId]\" Value=\"[c.RecordID]\" /><Assign To=\"[Code]\" Value='[c(\"Code\")]' />");
            string id = (string)o["NewId"];
            var row = _h.Rows("select Name, City, Code, Company_Fid, createdBy_User_Fid from tst_Customer where Customer_Pid=@id", new Dictionary<string, object> { { "@id", id } }).Rows[0];
            Assert.Equal("Delta Foods", row["Name"]);
            Assert.Equal(1, Convert.ToInt32(row["Company_Fid"]));
            Assert.Equal("U1", row["createdBy_User_Fid"]);
            Assert.StartsWith("CU", (string)row["Code"]);
            Assert.Equal(row["Code"], o["Code"]);
            Assert.Equal(1, Movement(id, "ADD"));
        }

        [Fact]
        public void CreateWithoutARequiredFieldFaultsTheWorkflow()
        {
            // Name is left unset, so the workflow ends completed but not succeeded, with the
            // missing field named in ErrorMessage.
            var r = _h.Manager().StartWorkflow(_h.Define("", Entity,
                "<a:Entity_Load EntityID=\"tst_Customer\" Result=\"[c]\" /><Assign To='[c(\"City\")]' Value=\"Goa\" />" +
                "<a:Entity_Create ErpEntity=\"[c]\" Result=\"[c]\" />"));
            Assert.True((bool)r["WorkflowCompleted"]);
            Assert.False((bool)r["WorkflowSucceded"]);
            Assert.Contains("Name is required", (string)r["ErrorMessage"]);
        }

        [Fact]
        public void UpdateSavesChangesAndTriggersEditWorkflows()
        {
            DefineTrigger();
            string id = NewCustomer("Echo Mart");
            _h.Run("", Entity,
                "<a:Entity_Load EntityID=\"tst_Customer\" RecordID=\"" + id + "\" Result=\"[c]\" />" +
                "<Assign To='[c(\"City\")]' Value=\"Nagpur\" /><a:Entity_Update ErpEntity=\"[c]\" TriggerWorkflows=\"True\" Result=\"[c]\" />");
            // Only City changed; Name keeps its value, and modifiedBy is U1.
            var row = _h.Rows("select Name, City, modifiedBy_User_Fid from tst_Customer where Customer_Pid=@id", new Dictionary<string, object> { { "@id", id } }).Rows[0];
            Assert.Equal("Nagpur", row["City"]);
            Assert.Equal("Echo Mart", row["Name"]);
            Assert.Equal("U1", row["modifiedBy_User_Fid"]);
            Assert.Equal(1, Movement(id, "EDIT"));
        }

        [Fact]
        public void DeleteRemovesTheRecordAndTriggersDeleteWorkflows()
        {
            DefineTrigger();
            string id = NewCustomer("Fox Ltd");
            var o = _h.Run("<x:Property Name=\"Deleted\" Type=\"OutArgument(x:Boolean)\" />", Entity,
                "<a:Entity_Load EntityID=\"tst_Customer\" RecordID=\"" + id + "\" Result=\"[c]\" />" +
                "<a:Entity_Delete ErpEntity=\"[c]\" TriggerWorkflows=\"True\" Result=\"[Deleted]\" />");
            // Deleted comes back true and the row is gone.
            Assert.Equal(true, o["Deleted"]);
            Assert.Equal(0, _h.Scalar("select count(*) from tst_Customer where Customer_Pid=@id", new Dictionary<string, object> { { "@id", id } }));
            Assert.Equal(1, Movement(id, "DELETE"));
        }

        [Fact]
        public void LockedRecordRefusesUpdateAndDeleteAndChangeOwnerMovesIt()
        {
            string id = NewCustomer("Gold Co");
            // Locking without owner access stores IsLocked 2; in the last test, a value of 1 still
            // lets owner U1 save. ChangeOwner takes the id and name joined by | and stores U2.
            _h.Run("", Entity,
                "<a:Entity_Load EntityID=\"tst_Customer\" RecordID=\"" + id + "\" Result=\"[c]\" />" +
                "<a:Entity_Lock Entity=\"[c]\" Lock=\"True\" AllowOwnerAccess=\"False\" />" +
                "<a:Entity_ChangeOwner Entity=\"[c]\" NewUserID=\"U2|Vik Two\" />");
            var row = _h.Rows("select IsLocked, OwnerUser_Fid from tst_Customer where Customer_Pid=@id", new Dictionary<string, object> { { "@id", id } }).Rows[0];
            Assert.Equal(2, Convert.ToInt32(row["IsLocked"]));
            Assert.Equal("U2", row["OwnerUser_Fid"]);

            // Updating the locked record faults the workflow with a message containing locked.
            var r = _h.Manager().StartWorkflow(_h.Define("", Entity,
                "<a:Entity_Load EntityID=\"tst_Customer\" RecordID=\"" + id + "\" Result=\"[c]\" />" +
                "<Assign To='[c(\"City\")]' Value=\"Surat\" /><a:Entity_Update ErpEntity=\"[c]\" Result=\"[c]\" />"));
            Assert.False((bool)r["WorkflowSucceded"]);
            Assert.Contains("locked", (string)r["ErrorMessage"]);

            // Deleting the locked record does not fault the workflow; Entity_Delete returns false
            // instead.
            var o = _h.Run("<x:Property Name=\"Deleted\" Type=\"OutArgument(x:Boolean)\" />", Entity,
                "<a:Entity_Load EntityID=\"tst_Customer\" RecordID=\"" + id + "\" Result=\"[c]\" />" +
                "<a:Entity_Delete ErpEntity=\"[c]\" Result=\"[Deleted]\" />");
            Assert.Equal(false, o["Deleted"]);
        }

        [Fact]
        public void LockWithOwnerAccessLetsTheOwnerSave()
        {
            // Inserted with IsLocked 1 and owner U1, the record still takes U1's update.
            string id = NewCustomer("Hill Inc", 1, "U1");
            _h.Run("", Entity,
                "<a:Entity_Load EntityID=\"tst_Customer\" RecordID=\"" + id + "\" Result=\"[c]\" />" +
                "<Assign To='[c(\"City\")]' Value=\"Agra\" /><a:Entity_Update ErpEntity=\"[c]\" Result=\"[c]\" />");
            Assert.Equal("Agra", _h.Scalar("select City from tst_Customer where Customer_Pid=@id", new Dictionary<string, object> { { "@id", id } }));
        }
    }
}
