using System;

namespace BMScommon.Annotations
{
    /// <summary>
    /// Position of a setting within the settings property grid, which reads any attribute of this
    /// name.
    /// </summary>
    [AttributeUsage(AttributeTargets.Property)]
    public class PropertySortOrderAttribute : Attribute
    {
        public PropertySortOrderAttribute(int order)
        {
            Order = order;
        }

        public int Order { get; }
    }

    /// <summary>
    /// Position of a category within the settings property grid; a class carries one per category.
    /// </summary>
    [AttributeUsage(AttributeTargets.Class, AllowMultiple = true)]
    public class CategorySortOrderAttribute : Attribute
    {
        public CategorySortOrderAttribute(string category, int order)
        {
            Category = category;
            Order = order;
        }

        public string Category { get; }

        public int Order { get; }
    }
}
