namespace Infragistics.ReportPlus.DataLayer.Providers.OData
{
    using System.Collections.Generic;

    /// <summary>
    /// Class representing an OData entity.
    /// </summary>
    public class ODataEntityQuery
    {
        // -------------------------------------------------------------------------------------------------------------

        #region Public Properties

        /// <summary>
        /// Gets the entity name.
        /// </summary>
        public string Name { get; private set; }

        public bool IsComplexType { get; private set; }

        /// <summary>
        /// Gets the entity properties.
        /// </summary>
        public List<string> Properties { get; private set; }

        /// <summary>
        /// Gets the child entities.
        /// </summary>
        public List<object> ChildEntities { get; private set; }

        #endregion

        // -------------------------------------------------------------------------------------------------------------

        #region Constructors

        public ODataEntityQuery(string name, bool isComplexType)
        {
            this.Name = name;
            this.IsComplexType = isComplexType;
            this.Properties = new List<string>();
            this.ChildEntities = new List<object>();
        }
        
        #endregion

        // ---------------------------------------------------------------------------
        //
        //  Methods
        //
        // ---------------------------------------------------------------------------

        #region Methods

        /// <summary>
        /// Adds the property to the entity.
        /// </summary>
        /// <param name="property">The property.</param>
        public void AddProperty(string property)
        {
            this.Properties.Add(property);
        }

        /// <summary>
        /// Adds the entity to the child entities.
        /// </summary>
        /// <param name="entity">The entity.</param>
        public void AddChildEntity(ODataEntityQuery entity)
        {
            this.ChildEntities.Add(entity);
        }

        /// <summary>
        /// Gets the child entity by name.
        /// </summary>
        /// <param name="name">The entity name.</param>
        public ODataEntityQuery GetChildEntityByName(string name)
        {
            int c = this.ChildEntities.Count;
            for (int i = 0; i < c; i++)
            {
                ODataEntityQuery entity = (ODataEntityQuery)this.ChildEntities[i];
                if (entity.Name == name)
                {
                    return entity;
                }
            }

            return null;
        }

        #endregion

        // ---------------------------------------------------------------------------
    }
}
