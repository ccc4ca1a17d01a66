using Infragistics.ReportPlus.ApiModels;
using System;


using Infragistics.ReportPlus.DashboardModel;
using static Infragistics.ReportPlus.Loc.DataLayerResources;
using Infragistics.ReportPlus.DataLayer.Engine;
using Infragistics.ReportPlus.DataLayer.Engine.Db;
using static Infragistics.ReportPlus.DataLayer.Api.API;

using Infragistics.ReportPlus.DataLayer.Api;
using Infragistics.ReportPlus.DataLayer.Api.Exceptions;

using static Infragistics.ReportPlus.Engine.Loc.EngineResources;

namespace Infragistics.ReportPlus.DataLayer.Providers.Sql
{
    /// <summary>
    /// Metadata browser
    /// 
    /// The metadata browser is a class that provides database metadata.
    /// The metadata browser iterates over the metadata providers and aggregates
    /// a metadata browser tree.
    /// 
    /// 
    /// get metadata from the database.
    /// The result is a number of MetadataItem objects.
    /// 
    /// In most cases, we call GetSchema(Parent/table);
    /// 
    /// </summary>
    public class SqlBaseMetadataModel
    {
        public SqlBaseMetadataModel()
        {

        }

        /// <summary>
        /// These group ids and item type strings identify nodes in the database browser tree and
        /// must stay stable for code that compares against them.
        /// </summary>
        public static readonly String DatabasesGroupId = "GROUP-DATABASES";
        public static readonly String TablesGroupId = "GROUP-TABLES";
        public static readonly String ViewsGroupId = "GROUP-VIEWS";
        public static readonly String ProceduresGroupId = "GROUP-PROCS";
        public static readonly String FunctionsGroupdId = "GROUP-FUNCS";
        public static readonly String SynonymGroupId = "GROUP-SYNONYM";

        public static readonly String ServerInstanceItemType = "TYPE-SERVERINSTANCE";
        public static readonly String DatabaseItemType = "TYPE-DATABASE";
        public static readonly String TableItemType = "TYPE-TABLE";
        public static readonly String ViewItemType = "TYPE-VIEW";
        public static readonly String ProcedureItemType = "TYPE-PROC";
        public static readonly String SynonymItemType = "TYPE-SYNONYM";
        public static readonly String FunctionItemType = "TYPE-FUNC";
    }
}
