/*
 * Base for XMLA-style providers over a single REST entity. It adds lookups for the entity's
 * identifier field and for the foreign-key field that links a named entity to this one. Field
 * names come from the constructor and are resolved through GetField.
 */
using Infragistics.ReportPlus.DataLayer.Providers;
using System;
using System.Collections.Generic;
using CP = Infragistics;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer;

namespace Infragistics.ReportPlus.DataLayer.Providers.RestApi
{
  public abstract class SimpleXmlaHierarchyHelper : XmlaPretenderRestApiProvider, IComposableXmlaPretender, IXmlaDimensionsAndMeasures
  {
    private readonly CP.CPDictionary entityToFK;
    private readonly String idFieldName;

    public String EntityName { get; internal set; }

    public SimpleXmlaHierarchyHelper(RestApiConfiguration configuration, String entityName, String rootName, String dateFieldName, String idFieldName, CP.CPDictionary entityToFK) : base(configuration, rootName, dateFieldName)
    {
      this.EntityName = entityName;
      this.idFieldName = idFieldName;
      this.entityToFK = entityToFK;
    }

    public Field ForeignKeyFieldForEntity(string entityName)
    {
      // An entity missing from the map gives null rather than a field.
      string fkFieldNameForEntity = (string)this.entityToFK.Get(entityName);
      if (null == fkFieldNameForEntity)
      {
        return null;
      }
      return this.GetField(fkFieldNameForEntity);
    }

    public Field IdField()
    {
      return this.GetField(this.idFieldName);
    }
    /// <summary>
    /// By default no tuple-identifying field is required.
    /// </summary>
    public virtual Field RequiresTupleId(List<Field> fields)
    {
      return null;
    }
  }
}
