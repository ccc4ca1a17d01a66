using System;

namespace CydaLin.Annotations
{
    /// <summary>Specifies what is considered to be the assertion condition.</summary>
    public enum AssertionConditionType
    {
        /// <summary>Marked expression is considered to be true if method returns true.</summary>
        IS_TRUE = 0,
        /// <summary>Marked expression is considered to be true if method returns false.</summary>
        IS_FALSE = 1,
        /// <summary>Marked expression is considered to be true if value is <see langword="null" />.</summary>
        IS_NULL = 2,
        /// <summary>Marked expression is considered to be true if value is not <see langword="null" />.</summary>
        IS_NOT_NULL = 3
    }

    /// <summary>
    ///     Defines how a collection method invocation affects the contents of the collection.
    /// </summary>
    [Flags]
    public enum CollectionAccessType
    {
        /// <summary>Method does not use or modify content of the collection.</summary>
        None = 0,

        /// <summary>Method only reads content of the collection but does not modify it.</summary>
        Read = 1,

        /// <summary>Method can change content of the collection but does not add new elements.</summary>
        ModifyExistingContent = 2,

        /// <summary>Method can add new elements to the collection.</summary>
        UpdatedContent = ModifyExistingContent | 4
    }

    [Flags]
    public enum ImplicitUseKindFlags
    {
        /// <summary>
        /// Value is 7, the three lower flags combined; it excludes
        /// InstantiatedNoFixedConstructorSignature.
        /// </summary>
        Default = Access | Assign | InstantiatedWithFixedConstructorSignature,

        Access = 1,

        Assign = 2,

        InstantiatedWithFixedConstructorSignature = 4,

        /// <summary>
        /// Each single flag is a distinct power of two so any set can be combined.
        /// </summary>
        InstantiatedNoFixedConstructorSignature = 8
    }

    /// <summary>
    /// Selects which related symbols, beyond the marked one, also count as used.
    /// </summary>
    [Flags]
    public enum ImplicitUseTargetFlags
    {
        /// <summary>
        /// Same value as Itself, so by default only the marked symbol is covered.
        /// </summary>
        Default = Itself,

        /// <summary>Mark symbol as used if the marked symbol itself is explicitly used.</summary>
        Itself = 1,

        /// <summary>Members of the symbol also considered to be implicitly used.</summary>
        Members = 2,

        /// <summary>Inheritors of the symbol also considered to be implicitly used.</summary>
        WithInheritors = 4,

        /// <summary>Marked symbol and all its members are implicitly used.</summary>
        WithMembers = Itself | Members
    }
}
