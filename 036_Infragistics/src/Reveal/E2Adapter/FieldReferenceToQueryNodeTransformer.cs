using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.DataLayer.Engine.Expressions;
using Infragistics.ReportPlus.DataLayer.Engine.Expressions.Aggregation;
using System;
using System.Collections.Generic;
using Type = System.Type;
using Infragistics.Reveal.Core.Query;
using Infragistics.Reveal.DataLayer;

namespace Infragistics.Reveal.E2Adapter {
  /// <summary>
  /// A transformer that keeps track on the query nodes
  /// created for calculated fields and provides reference
  /// to the query nodes of other fields
  /// </summary>
  public class FieldReferenceToQueryNodeTransformer {
    /// <summary>
    /// Initializes a new instance of the
    /// <see cref="FieldReferenceToQueryNodeTransformer"/> class.
    /// </summary>
    /// <param name="dataLayerContext">The data layer context.</param>
    /// <param name="allFields">All fields.</param>
    public FieldReferenceToQueryNodeTransformer(IDataLayerContext dataLayerContext,
        List<Field> allFields) {
      this.dataLayerContext = dataLayerContext;
      this.allFields = allFields;
      // Cache of define nodes keyed by calculated field name, filled on first reference.
      this.queryNodeForCalculatedField = new CPDictionary();
    }

    #region Internal APIs

    /// <summary>
    /// Returns a reference query node to a field query node.
    /// If the query node for the field has already defined
    /// reference to a define query node is returned
    /// otherwise a new define query node is created and added
    /// to a dictionary.
    /// </summary>
    /// <param name="field">The field to create a reference to.</param>
    /// <returns>A reference to a previously defined define query
    /// node. If this is a field with a custom expression then
    /// a reference to a define node is returned otherwise
    /// reference to a field query node is returned.</returns>
    public Core.Query.ExpressionNode ReferenceField(Field field) {
      // Calculated fields go through a shared define node; plain fields become a direct field
      // reference.
      if (field.IsCalculated) {
        return ReferenceCalculatedField(field);
      }               
      return new Core.Query.FieldReferenceNode(field.FieldName);
    }

    #endregion

    #region Implementation

    /// <summary>
    /// Checks if a define query node already exists for
    /// a calculated field and returns a reference to that
    /// define query node. If the define query node does not
    /// exist it builds one and then it returns the reference
    /// to that define node.
    /// </summary>
    /// <param name="field">The field to create a reference for.</param>
    /// <returns>A reference query node to a define query node.</returns>
    private Core.Query.ExpressionNode ReferenceCalculatedField(Field field) {
      // A cached node is reused, so each calculated field is defined once however often it is
      // referenced.
      Core.Query.DefineNode defineNode = (Core.Query.DefineNode)queryNodeForCalculatedField.Get(field.FieldName);
      if (defineNode == null) {
        ExprParsedExpression expr = ExpressionParser.Parse(field.Expression);
        ExprEvaluator transformer
            = new ExprEvaluator(new ExprEvaluationContext((IExprColumnDataProvider)null, dataLayerContext), expr.Nodes);
        List<object> nodes = transformer.GetNodes();
        // Conversion errors raise an exception that includes the error text, instead of being
        // passed back to the caller.
        List<object> queryNodes =  ExprAggregationFunctionNode.GetDatasetQueryNodes(
            transformer.GetEvaluationContext(), nodes, error => {
              throw new Exception(
                  $"Failed to create a query\n{error?.ToString()}");
            });
        // A null result stops the conversion, and nothing is cached for the field.
        if (queryNodes == null) {
          return null;
        }

        E2QueryProducerVisitor queryNodeProducer =
          new E2QueryProducerVisitor(dataLayerContext,
            fieldName => ReferenceField((string)fieldName));
        if (queryNodeProducer.VisitNodeList(queryNodes, error => {
              throw new Exception(
                  $"Failed to create a query\n{error?.ToString()}");
        }) == null) {
          return null;
        }

        // Cached only after a successful conversion, so a failed expression is parsed again on the
        // next reference.
        defineNode = new Core.Query.DefineNode(field.FieldName, queryNodeProducer.LastNode);
        queryNodeForCalculatedField[field.FieldName] = defineNode;
      }            
      return new Core.Query.DefineReferenceNode(defineNode);
    }

    /// <summary>
    /// Looks up the field by name in the full field list so nested references can be resolved.
    /// </summary>
    Core.Query.ExpressionNode ReferenceField(string fieldName) {
      return ReferenceField(DashboardModelUtils.GetField(allFields, fieldName));
    }

    /// <summary>
    /// Get the previously created query node for a calculated field.
    /// </summary>
    /// <param name="fieldName">The name of the calculated field.</param>
    /// <returns>
    /// Returns the query node for the calculated field
    /// or null otherwise.
    /// </returns>
    public Core.Query.DefineNode GetQueryNodeForCalculatedField(string fieldName) {
      return (Core.Query.DefineNode)queryNodeForCalculatedField.Get(fieldName);
    }

    #endregion

    #region Private Fields

    readonly IDataLayerContext dataLayerContext;
    readonly CPDictionary queryNodeForCalculatedField;
    readonly List<Field> allFields;
    #endregion

  }
}
