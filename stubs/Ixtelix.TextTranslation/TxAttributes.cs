// Stand-in for the vendor's translation library: display name and description attributes read through the labels.
using System;
using System.ComponentModel;

namespace Ixtelix.TextTranslation
{
    /// <summary>Display name taken from label (group, index) of a product's catalogue; usable on enum fields.</summary>
    [AttributeUsage(AttributeTargets.All)]
    public class TxDisplayNameAttribute : DisplayNameAttribute
    {
        public TxDisplayNameAttribute(int product, string fileSuffix, int group, int index, string defaultText)
            : base(defaultText)
        {
            Product = product;
            FileSuffix = fileSuffix;
            Group = group;
            Index = index;
        }

        public int Product { get; }
        public string FileSuffix { get; }
        public int Group { get; }
        public int Index { get; }

        public override string DisplayName => GetLabelsMessages.GetLabel(Group, Index, DisplayNameValue);
    }

    /// <summary>Description taken from label (group, index) of a product's catalogue.</summary>
    [AttributeUsage(AttributeTargets.All)]
    public class TxDescriptionAttribute : Attribute
    {
        private readonly string _defaultText;

        public TxDescriptionAttribute(int product, int group, int index, string defaultText)
        {
            Product = product;
            Group = group;
            Index = index;
            _defaultText = defaultText;
        }

        public int Product { get; }
        public int Group { get; }
        public int Index { get; }

        public string Description => GetLabelsMessages.GetLabel(Group, Index, _defaultText);
    }
}
