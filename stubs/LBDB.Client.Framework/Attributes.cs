// Stand-in for the outside LBDB client library's LBDB.Client.Framework.Attributes (not served by any registry).
// Holds only the five attributes and the named properties that 004_ERPModel sets; nothing reads them there.
using System;

namespace LBDB.Client.Framework.Attributes
{
    [AttributeUsage(AttributeTargets.Class)]
    public class EntityModelAttribute : Attribute
    {
        public bool LoadAllItems { get; set; }
        public bool LoadAllRelations { get; set; }
        public string ParentModelProperty { get; set; }
    }

    [AttributeUsage(AttributeTargets.Property)]
    public class PKPropertyAttribute : Attribute
    {
    }

    [AttributeUsage(AttributeTargets.Property)]
    public class SequentialPropertyAttribute : Attribute
    {
    }

    [AttributeUsage(AttributeTargets.Property)]
    public class FKPropertyAttribute : Attribute
    {
        public string PropertyName { get; set; }
        public bool AutoLoad { get; set; }
    }

    [AttributeUsage(AttributeTargets.Property)]
    public class MasterPropertyAttribute : Attribute
    {
        public string PropertyName { get; set; }
    }
}
