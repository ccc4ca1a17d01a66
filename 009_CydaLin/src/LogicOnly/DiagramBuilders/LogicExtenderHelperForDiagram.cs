/*
 * Adds extra per-node values from user-supplied SQL queries to a tree of TorsatraGenericNode
 * objects and shows them as extra XamTreeGrid columns bound to each node's ExtraField. Each
 * query's "@Name" placeholders are bound to the node's same-named property values. Three separate
 * entry points do this: one merges the first Dapper result row straight into each node, one fills
 * a single shared DataTable for the whole tree and then copies rows back by Key, and a hybrid
 * fills a fresh DataTable per node and query. The instance fields carry state between the steps of
 * a run, so one instance should run one approach at a time.
 */
using CydaLin.LogicOnly.Common;
using CydaLin.LogicOnly.LogicExtender;
using Humanizer;
using Infragistics;
using Infragistics.Windows.DataPresenter;
using System;
using System.Collections.Generic;
using System.Data;
using System.Dynamic;
using System.Linq;
using System.Reflection;
using System.Text.RegularExpressions;
using System.Windows;
using System.Windows.Data;
using Dapper;
using static Dapper.SqlMapper;
using BMScommon;
using System.Data.SqlClient;

namespace CydaLin.LogicOnly.DiagramBuilders
{
    public class LogicExtenderHelperForDiagram
    {
        #region FIELDS
        /// <summary>
        /// Every query in every approach opens its connection with this string.
        /// </summary>
        private readonly string connectionStringSysadmSql;
        /// <summary>
        /// Shared by the aux-table and hybrid approaches; each run replaces it, so ShowLogicExtData
        /// shows whatever the last run left here.
        /// </summary>
        private DataTable auxDataTable;
        /// <summary>
        /// Set by the hybrid entry point so that Step_15 can add columns without the grid being
        /// passed down the recursion.
        /// </summary>
        private XamTreeGrid xamTreeGridAsReference;
        /// <summary>
        /// Only the hybrid approach reads or sets this flag.
        /// </summary>
        private bool NewFieldsAddedToXamTreeGridAlready;
        private readonly Logger myLogger;
        /// <summary>
        /// Column names returned by the ExpandoObject approach, kept in first-seen order without
        /// duplicates; the list is never cleared, so names from earlier calls are added to the grid
        /// again when missing.
        /// </summary>
        private readonly List<string> NewFieldsNamesFromExtendedQueries = new List<string>();
        #endregion
        #region IMPORTANT METHODS
        public LogicExtenderHelperForDiagram(string ConnectionStringSysadmSql)
        {
            connectionStringSysadmSql = ConnectionStringSysadmSql;
            myLogger = new Logger(@"D:\Text.log");
        }
        /// <summary>
        /// Runs every query over the whole tree first, then adds one grid field per collected
        /// column name; a field whose name the first layout already has is left as it is.
        /// </summary>
        public void RunLogicExtenderQueriesFromRootNodeUsingExpandoObject(TorsatraGenericNode rootNode, System.Collections.ObjectModel.ObservableCollection<LogicExtenderQuery> logicExtenderQueries, XamTreeGrid xamTreeGrid)
        {
            try
            {
                foreach (LogicExtenderQuery item in logicExtenderQueries)
                {
                    // Collects every "@word" token in the script, so "WHERE a=@Key OR b=@Key"
                    // yields "@Key" twice.
                    List<string> SqlParametersNames = Regex.Matches(
                    item.SqlScript, @"\@\w+").Cast<Match>()
                    .Select(m => m.Value).ToList();

                    // The traversal starts at the root's children, so the root node itself is
                    // never queried here.
                    RunLogicExtenderQueryMainRoutine(rootNode, item.SqlScript, SqlParametersNames);
                }

                foreach (string FieldName in NewFieldsNamesFromExtendedQueries)
                {
                    Field fieldAux = new Field() { Name = FieldName };
                    // The binding path reaches into the node's ExpandoObject, so a node without
                    // that key shows an empty cell.
                    fieldAux.AlternateBinding = new Binding() { Path = new PropertyPath("ExtraField." + FieldName) };
                    var field = fieldAux;
                    // Requires at least one field layout; an existing field with the same name is
                    // kept rather than replaced.
                    if (xamTreeGrid.FieldLayouts[0].FieldItems.All(item => item.Name != FieldName))
                        xamTreeGrid.FieldLayouts[0].Fields.Add(field);
                }
            }
            catch (Exception ex)
            {
                // Only the message is carried forward, with no inner exception, so nested steps
                // produce a stacked message text.
                throw new ApplicationException("Error in RunLogicExtenderQueriesFromRootNodeUsingExpandoObject\r\n" + ex.Message);
            }
        }
        /// <summary>
        /// Depth-first: a child is queried before its own children, and the same script and
        /// parameter list are reused for every node.
        /// </summary>
        private void RunLogicExtenderQueryMainRoutine(TorsatraGenericNode node, string Sqlscript, List<string> SqlParametersNames)
        {
            foreach (TorsatraGenericNode child in node.Children)
            {
                RunLogicExtenderQuery(child, Sqlscript, SqlParametersNames);
                RunLogicExtenderQueryMainRoutine(child, Sqlscript, SqlParametersNames);
            }
        }
        //This private method runs the logic extender queries on one node
        private void RunLogicExtenderQuery(TorsatraGenericNode node, string Sqlscript, List<string> SqlParametersNames)
        {
            try
            {
                using (var connection = new SqlConnection(connectionStringSysadmSql))
                {
                    // Create dynamic parameters based on the node properties named in List<TextNamesForParameters>
                    var parameters = new DynamicParameters();
                    foreach (string parameterName in SqlParametersNames)
                    {
                        // A placeholder is bound only when the node has a public property of the
                        // same name, minus the "@", with a non-null value; otherwise the query is
                        // not run for this node.
                        if (node.GetType().GetProperty(parameterName.Replace("@", ""))?.GetValue(node) == null) return;
                        parameters.Add(parameterName, node.GetType().GetProperty(parameterName.Replace("@", ""))?.GetValue(node));
                    }
                    // A script with no placeholders is never run in this approach.
                    if (!parameters.ParameterNames.Any()) return;
                    // Run the query and get the results
                    var result = connection.Query<dynamic>(Sqlscript, parameters).ToList();
                    // Only the first row is used; an empty result leaves ExtraField untouched.
                    if (result.Count == 0) return;
                    // Get the first value from the extended property
                    var value = result.FirstOrDefault();

                    // Values are merged into ExtraField, so with several queries a node keeps the
                    // fields of every query that returned rows; an existing key is overwritten.
                    if (node.ExtraField == null) node.ExtraField = new ExpandoObject();
                    IDictionary<string, object> extraFieldAux = (IDictionary<string, object>)node.ExtraField;
                    // A Dapper dynamic row can be viewed as a dictionary of column name to value,
                    // which is what makes the merge loop possible.
                    IDictionary<string, object> valueAux = value;
                    foreach (KeyValuePair<string, object> pair in valueAux) extraFieldAux[pair.Key] = pair.Value;
                    var valueAuxKeys = valueAux?.Keys;


                    // Registers this row's column names for the grid-field pass that runs after
                    // the traversal.
                    CheckIfExtraFieldAlreadyExistsInTorsatraGenericNode(valueAuxKeys);
                }
            }
            catch (Exception ex)
            {
                throw new ApplicationException("Error in Step_99_AddExtraFields\r\n" + ex.Message);
            }
        }
        /// <summary>
        /// Adds each name not yet in the list, so for keys [A, B] then [B, C] the list ends as A,
        /// B, C.
        /// </summary>
        private void CheckIfExtraFieldAlreadyExistsInTorsatraGenericNode(System.Collections.Generic.ICollection<string> fields)
        {
            foreach (string field in fields)
            {
                if (!NewFieldsNamesFromExtendedQueries.Contains(field))
                {
                    NewFieldsNamesFromExtendedQueries.Add(field);
                }
            }
        }

        #endregion
        #region USE AUX DATATABLE
        /// <summary>
        /// Builds one DataTable for the whole tree, tagging each row with the Key of the node it
        /// came from, then copies the rows back to the nodes and adds a grid field for every
        /// column.
        /// </summary>
        public void RunLogicExtenderQueriesFromRootNodeUsingAuxDatatable(TorsatraGenericNode rootNode, System.Collections.ObjectModel.ObservableCollection<LogicExtenderQuery> logicExtenderQueries, XamTreeGrid xamTreeGrid)
        {
            try
            {
                auxDataTable = new DataTable("AuxDatatable");
                // The integer Key column is the only link between a row and its node, and Step_03
                // filters on it.
                auxDataTable.Columns.Add("Key", typeof(int));
                Step_01_RunAllLogicExtenderQueries(rootNode, logicExtenderQueries);
                Step_03_TransferValuesFromAuxDatatableToNodes(rootNode);
                // The Key column is also turned into a grid field, and each field takes its data
                // type from its column.
                foreach (DataColumn col in auxDataTable.Columns)
                {
                    Field fieldAux = new Field() { Name = col.ColumnName };
                    fieldAux.AlternateBinding = new Binding() { Path = new PropertyPath("ExtraField." + col.ColumnName) };
                    var field = fieldAux;
                    field.DataType = col.DataType;
                    if (xamTreeGrid.FieldLayouts[0].FieldItems.All(item => item.Name != col.ColumnName))
                        xamTreeGrid.FieldLayouts[0].Fields.Add(field);
                }
            }
            catch (Exception ex)
            {
                throw new ApplicationException("Error in RunLogicExtenderQueriesFromRootNodeUsingExpandoObject\r\n" + ex.Message);
            }
        }
        /// <summary>
        /// Before any aux-table or hybrid run the table is null, so this must be called after one
        /// of them.
        /// </summary>
        public void ShowLogicExtData(XamDataGrid xamDataGrid)
        {
            xamDataGrid.DataSource = auxDataTable.AsDataView();
        }
        /// <summary>
        /// Runs every query on a child before moving into that child's subtree, so for queries Q1
        /// and Q2 the order is child1 Q1, child1 Q2, then child1's children.
        /// </summary>
        private void Step_01_RunAllLogicExtenderQueries(TorsatraGenericNode node, System.Collections.ObjectModel.ObservableCollection<LogicExtenderQuery> logicExtenderQueries)
        {
            foreach (TorsatraGenericNode child in node.Children)
            {
                foreach (LogicExtenderQuery item in logicExtenderQueries)
                {
                    // The placeholders are parsed again for each child and each query.
                    List<string> SqlParametersNames = Regex.Matches(
                        item.SqlScript, @"\@\w+").Cast<Match>()
                        .Select(m => m.Value).ToList();
                    Step_02_RunLogicExtenderQueryOnNode(child, item.SqlScript, SqlParametersNames);
                }
                // The recursion runs after every query has run on this child, so each
                // descendant is visited once.
                Step_01_RunAllLogicExtenderQueries(child, logicExtenderQueries);
            }
        }
        /// <summary>
        /// Unlike the ExpandoObject approach, a script with no placeholders still runs here, once
        /// for each node.
        /// </summary>
        private void Step_02_RunLogicExtenderQueryOnNode(TorsatraGenericNode node, string SqlScript, IEnumerable<string> SqlParametersNames)
        {
            try
            {
                SqlCommand cmd = new SqlCommand(SqlScript);
                foreach (string parameterName in SqlParametersNames)
                {
                    // As in the first approach, a single null or missing property makes the whole
                    // query skip this node.
                    if (node.GetType().GetProperty(parameterName.Replace("@", ""))?.GetValue(node) == null)
                        return;
                    // Skips a repeated placeholder such as a second "@Key", which would otherwise
                    // be added to the command twice.
                    if (cmd.Parameters.Contains(parameterName)) continue;
                    cmd.Parameters.AddWithValue(parameterName, node.GetType().GetProperty(parameterName.Replace("@", ""))?.GetValue(node));
                }
                // Rows that the table creates while this default is set get the node's Key, and
                // the default is changed before the next node's fill.
                auxDataTable.Columns["Key"].DefaultValue = node.Key;//this sets value of Key column as the node.Key
                SqlScriptsExecutor.GenericTableFillerSql(ref auxDataTable, cmd, connectionStringSysadmSql, false);
            }
            catch (Exception ex)
            {
                throw new ApplicationException("Error in Step_02_RunLogicExtenderQueryOnNode\r\n" + ex.Message);
            }
        }
        /// <summary>
        /// Also starts from the root's children, matching the set of nodes queried in Step_01.
        /// </summary>
        private void Step_03_TransferValuesFromAuxDatatableToNodes(TorsatraGenericNode node)
        {
            try
            {
                foreach (TorsatraGenericNode child in node.Children)
                {
                    // The filter is built by concatenation, so Key must format as a number for the
                    // expression to parse; later matching rows fill columns left empty by the first.
                    var auxDataRows = auxDataTable.Select("Key = " + child.Key);
                    var auxDataRow = auxDataRows.FirstOrDefault();
                    // A node with no matching row gets a null ExtraField, which replaces any value
                    // it held before.
                    child.ExtraField = auxDataRow?.ToExpandoObject();
                    if (auxDataRow != null)
                    {
                        IDictionary<string, object> extraFieldAux = (IDictionary<string, object>)child.ExtraField;
                        foreach (DataRow row in auxDataRows.Skip(1))
                            foreach (DataColumn column in auxDataTable.Columns)
                            {
                                object existing;
                                // Later rows only fill gaps: if the first row has X=10 and Y
                                // empty, and a second row has X empty and Y=7, ExtraField ends
                                // with X=10 and Y=7. A later non-empty value never overwrites one
                                // already present.
                                if (row[column] != DBNull.Value && (!extraFieldAux.TryGetValue(column.ColumnName, out existing) || existing == null || existing == DBNull.Value))
                                    extraFieldAux[column.ColumnName] = row[column];
                            }
                    }
                    Step_03_TransferValuesFromAuxDatatableToNodes(child);
                }
            }
            catch (Exception ex)
            {
                throw new ApplicationException("Error in Step_03_TransferValuesFromAuxDatatableToNodes\r\n" + ex.Message);
            }
        }
        #endregion
        #region HYBRID APPROACH
        /// <summary>
        /// Unlike the other two approaches, the hybrid queries the root as well and updates the
        /// grid as soon as a node's query returns rows.
        /// </summary>
        public void RunLogicExtenderQueriesFromRootNodeUsingHybridApproach(TorsatraGenericNode rootNode, System.Collections.ObjectModel.ObservableCollection<LogicExtenderQuery> logicExtenderQueries, XamTreeGrid xamTreeGrid)
        {
            try
            {
                xamTreeGridAsReference = xamTreeGrid;//pass xamTreeGrid as reference to use it in the step_15
                Step_11_LoopThruExtenderQueriesFromRootnode(rootNode, logicExtenderQueries);
            }
            catch (Exception ex)
            {
                throw new ApplicationException("Error in RunLogicExtenderQueriesFromRootNodeUsingHybridApproach\r\n" + ex.Message);
            }
        }
        /// <summary>
        /// Pre-order: the node runs every query before any of its children is visited.
        /// </summary>
        private void Step_11_LoopThruExtenderQueriesFromRootnode(TorsatraGenericNode node, System.Collections.ObjectModel.ObservableCollection<LogicExtenderQuery> logicExtenderQueries)
        {
            try
            {
                foreach (LogicExtenderQuery item in logicExtenderQueries)
                {
                    // A fresh table per query and node means each fill only ever holds the current
                    // node's result.
                    auxDataTable = new DataTable("AuxDatatable");//this re instantiate the aux datatable for every LogicExtenderQuery
                    // Because the flag is reset before every Step_12 call, Step_15 can run once
                    // for each query on each node that returns rows.
                    NewFieldsAddedToXamTreeGridAlready = false;//this reset the condition for every LogicExtenderQuery
                    List<string> SqlParametersNames = Regex.Matches(
                        item.SqlScript, @"\@\w+").Cast<Match>()
                        .Select(m => m.Value).ToList();
                    Step_12_LoopThruAllNodesWithGivenQuery(node, item, SqlParametersNames);
                }
                foreach (TorsatraGenericNode child in node.Children)
                {
                    Step_11_LoopThruExtenderQueriesFromRootnode(child, logicExtenderQueries);
                }
            }
            catch (Exception ex)
            {
                throw new ApplicationException("Error in Step_11_LoopThruExtenderQueriesFromRootnode\r\n" + ex.Message);
            }
        }
        private void Step_12_LoopThruAllNodesWithGivenQuery(TorsatraGenericNode node, LogicExtenderQuery logicExtenderQuery, IEnumerable<string> SqlParametersNames)
        {
            try
            {
                SqlCommand cmd = new SqlCommand(logicExtenderQuery.SqlScript);
                foreach (string parameterName in SqlParametersNames)
                {
                    // A null or missing property skips the query for this node.
                    if (node.GetType().GetProperty(parameterName.Replace("@", ""))?.GetValue(node) == null)
                        return;
                    if (cmd.Parameters.Contains(parameterName)) continue;
                    cmd.Parameters.AddWithValue(parameterName, node.GetType().GetProperty(parameterName.Replace("@", ""))?.GetValue(node));
                }
                // A script without placeholders builds no parameters and is not run, so the table
                // stays empty and the node is skipped.
                if (cmd.Parameters.Count > 0)
                    SqlScriptsExecutor.GenericTableFillerSql(ref auxDataTable, cmd, connectionStringSysadmSql, true);
                if (auxDataTable.Rows.Count > 0)
                {
                    Step_14_TransferValuesFromAuxDatatableToNode(node);
                    if (!NewFieldsAddedToXamTreeGridAlready)
                    {
                        Step_15_AddNewFieldsToXamTreeGrid();
                    }
                }
            }
            catch (Exception ex)
            {
                throw new ApplicationException("Error in Step_12_LoopThruAllNodesWithGivenQuery\r\n" + ex.Message);
            }
        }
        /// <summary>
        /// Copies only row 0 into ExtraField; a column name that an earlier query also returned is
        /// overwritten by the later query.
        /// </summary>
        private void Step_14_TransferValuesFromAuxDatatableToNode(TorsatraGenericNode node)
        {
            try
            {
                if (node.ExtraField == null) node.ExtraField = new ExpandoObject();
                IDictionary<string, object> ExtraField = (IDictionary<string, object>)node.ExtraField;
                foreach (DataColumn column in auxDataTable.Columns)
                {
                    // Existing keys are assigned and new ones added, so the values of other
                    // queries already on the node are kept.
                    if (ExtraField.ContainsKey(column.ColumnName))
                        ExtraField[column.ColumnName] = auxDataTable.Rows[0][column];
                    else ExtraField.Add(column.ColumnName, auxDataTable.Rows[0][column]);
                }
            }
            catch (Exception ex)
            {
                throw new ApplicationException("Error in Step_14_TransferValuesFromAuxDatatableToNode\r\n" + ex.Message);
            }
        }
        /// <summary>
        /// Adds a typed field for each column of the current table that the grid's first layout
        /// lacks, so a column's type and format come from the first table that introduced its name.
        /// </summary>
        private void Step_15_AddNewFieldsToXamTreeGrid()
        {
            try
            {
                foreach (DataColumn column in auxDataTable.Columns)
                {
                    if (xamTreeGridAsReference.FieldLayouts[0].FieldItems.All(item => item.Name != column.ColumnName))
                    {
                        Field fieldAux = new Field() { Name = column.ColumnName };
                        fieldAux.AlternateBinding = new Binding() { Path = new PropertyPath("ExtraField." + column.ColumnName) };
                        var field = fieldAux;
                        field.DataType = column.DataType;
                        // These are standard .NET format strings: N2 shows 1234.5 as "1,234.50" in
                        // an en-US culture, N0 shows 1234 as "1,234", and d gives the culture's
                        // short date.
                        if (field.DataType == typeof(decimal)) field.Format = "N2";
                        if (field.DataType == typeof(int)) field.Format = "N0";
                        if (field.DataType == typeof(DateTime)) field.Format = "d";
                        xamTreeGridAsReference.FieldLayouts[0].Fields.Add(field);
                    }
                }
                // Stops further Step_15 calls for the current query until Step_11 resets the flag.
                NewFieldsAddedToXamTreeGridAlready = true;
            }
            catch (Exception ex)
            {
                throw new ApplicationException("Error in Step_15_AddNewFieldsToXamTreeGrid\r\n" + ex.Message);
            }
        }
        #endregion HYBRID APPROACH
    }
}
