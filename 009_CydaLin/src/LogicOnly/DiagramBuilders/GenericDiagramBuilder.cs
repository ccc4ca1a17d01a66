/*
 * Builds a diagram of work orders, engineering masters, operations, requirements, splits and
 * inventory transactions by querying SQL Server through Dapper and expanding each returned row
 * depth-first. Step_0_InitializeDiagramBuilder loads site and database-version info, then
 * Step_0_BuildDiagramMainController picks one of four builders by DiagramType. Each builder
 * switches on the node's NodeType and calls a Step_ method, whose query turns rows into child
 * nodes that are fed back into the controller until a terminal node type is reached. Children take
 * keys from the shared LastNodeIdAdded counter, or their TRANSACTION_ID for most transaction
 * nodes, are linked into LocalGraphModel when useGraphModel is set, and are appended to Children
 * when populateChildren is set. Two dictionaries that live as long as the builder stop repeated
 * expansion: one of work-order and master identities, one of outgoing transaction ids.
 */
using BMScommon;
using CydaLin.LogicOnly.Common;
using CydaLin.LogicOnly.Enums;
using Dapper;
using Northwoods.GoXam.Model;
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Data.SqlClient;
using System.Linq;

namespace CydaLin.LogicOnly.DiagramBuilders;

public class GenericDiagramBuilder
{
    /// <summary>
    /// Header query for step 1a. All five filters use LIKE, so a parameter containing SQL wildcards
    /// can match many work orders, and every returned row becomes its own header node. The left
    /// join keeps work orders whose part has no PART row; PART_ID is then an empty string and
    /// PART_DESC is null. QTY_DUE is DESIRED_QTY minus RECEIVED_QTY, so 100 desired and 40 received
    /// gives 60. Rows are ordered by lot, split and sub id, which fixes the order in which their
    /// subtrees are built.
    /// </summary>
    const string Sql_Step_1_GetWoOrEngMastersHeaders =
                @"
--Sql_Step_1_GetWoOrEngMastersHeaders
SELECT        WORK_ORDER.TYPE AS WORKORDER_TYPE, WORK_ORDER.BASE_ID AS WORKORDER_BASE_ID, WORK_ORDER.LOT_ID AS WORKORDER_LOT_ID, WORK_ORDER.SPLIT_ID AS WORKORDER_SPLIT_ID, 
                         WORK_ORDER.SUB_ID AS WORKORDER_SUB_ID, ISNULL(WORK_ORDER.PART_ID, N'') AS PART_ID, WORK_ORDER.DESIRED_QTY, WORK_ORDER.RECEIVED_QTY, 
                         WORK_ORDER.DESIRED_QTY - WORK_ORDER.RECEIVED_QTY AS QTY_DUE, PART.DESCRIPTION AS PART_DESC, WORK_ORDER.EST_MATERIAL_COST, WORK_ORDER.EST_LABOR_COST, 
                         WORK_ORDER.EST_BURDEN_COST, WORK_ORDER.EST_SERVICE_COST, WORK_ORDER.ACT_MATERIAL_COST, WORK_ORDER.ACT_LABOR_COST, WORK_ORDER.ACT_BURDEN_COST, 
                         WORK_ORDER.ACT_SERVICE_COST, WORK_ORDER.DESIRED_WANT_DATE AS DUE_DATE, WORK_ORDER.STATUS
FROM            WORK_ORDER LEFT OUTER JOIN
                         PART ON WORK_ORDER.PART_ID = PART.ID
WHERE        (WORK_ORDER.TYPE LIKE @WORKORDER_TYPE) AND (WORK_ORDER.BASE_ID LIKE @WORKORDER_BASE_ID) AND (WORK_ORDER.LOT_ID LIKE @WORKORDER_LOT_ID) AND 
                         (WORK_ORDER.SPLIT_ID LIKE @WORKORDER_SPLIT_ID) AND (WORK_ORDER.SUB_ID LIKE @WORKORDER_SUB_ID)
ORDER BY WORKORDER_LOT_ID, WORKORDER_SPLIT_ID, WORKORDER_SUB_ID";
        /// <summary>
        /// Operations of one work order or master, matched on all five identity columns by equality
        /// and ordered by sequence number, so operation nodes are added in routing order. Estimated
        /// cost columns are renamed to the EST_* names the header query uses, and SCHED_FINISH_DATE
        /// becomes DUE_DATE, so Dapper fills the same node properties for both kinds of row.
        /// </summary>
        const string Sql_Step_2_GetOperations =
            @"--Step_2_GetOperations
SELECT        WORKORDER_TYPE, WORKORDER_BASE_ID, WORKORDER_LOT_ID, WORKORDER_SPLIT_ID, WORKORDER_SUB_ID, SEQUENCE_NO AS OPERATION_SEQ_NO, RESOURCE_ID, SETUP_HRS, RUN, RUN_TYPE, RUN_HRS, 
                         CALC_START_QTY, CALC_END_QTY, COMPLETED_QTY, ACT_SETUP_HRS, ACT_RUN_HRS, EST_TTL_MAT_COST AS EST_MATERIAL_COST, EST_TTL_LAB_COST AS EST_LABOR_COST, 
                         EST_TTL_BUR_COST AS EST_BURDEN_COST, EST_TTL_SER_COST AS EST_SERVICE_COST, SCHED_FINISH_DATE AS DUE_DATE
FROM            OPERATION
WHERE        (WORKORDER_TYPE = @WORKORDER_TYPE) AND (WORKORDER_BASE_ID = @WORKORDER_BASE_ID) AND (WORKORDER_LOT_ID = @WORKORDER_LOT_ID) AND (WORKORDER_SPLIT_ID = @WORKORDER_SPLIT_ID) 
                         AND (WORKORDER_SUB_ID = @WORKORDER_SUB_ID)
ORDER BY OPERATION_SEQ_NO;";

        const string Sql_Step_3_GetRequirements =
            @"--Step_3_GetRequirements
SELECT        WORKORDER_TYPE, WORKORDER_BASE_ID, WORKORDER_LOT_ID, WORKORDER_SPLIT_ID, WORKORDER_SUB_ID, OPERATION_SEQ_NO, PIECE_NO, SUBORD_WO_SUB_ID, ISNULL(PART_ID, N'') AS PART_ID, STATUS, 
                         QTY_PER, CALC_QTY, QTY_PER_TYPE, FIXED_QTY, ISSUED_QTY, CALC_QTY - ISSUED_QTY AS QTY_DUE, EST_MATERIAL_COST, EST_LABOR_COST, EST_BURDEN_COST, EST_SERVICE_COST, 
                         REQUIRED_DATE AS DUE_DATE, UNIT_MATERIAL_COST, UNIT_LABOR_COST, UNIT_BURDEN_COST, UNIT_SERVICE_COST, BURDEN_PERCENT, BURDEN_PER_UNIT, ACT_MATERIAL_COST, ACT_LABOR_COST, 
                         ACT_BURDEN_COST, ACT_SERVICE_COST, USAGE_UM
FROM            REQUIREMENT
WHERE        (WORKORDER_TYPE = @WORKORDER_TYPE) AND (WORKORDER_BASE_ID = @WORKORDER_BASE_ID) AND (WORKORDER_LOT_ID = @WORKORDER_LOT_ID) AND (WORKORDER_SPLIT_ID = @WORKORDER_SPLIT_ID) 
                         AND (WORKORDER_SUB_ID = @WORKORDER_SUB_ID) AND (OPERATION_SEQ_NO = ISNULL(@OPERATION_SEQ_NO, OPERATION_SEQ_NO))
ORDER BY PIECE_NO, SUBORD_WO_SUB_ID";

        /// <summary>
        /// Split transactions leaving the given work order, narrowed to one operation by the same
        /// ISNULL rule as the requirements query. Only splits whose target has the same work-order
        /// type are returned. The TO_* columns are renamed to the WORKORDER_* names, so each
        /// resulting node carries the identity of the split's destination, and step 1a later looks
        /// that identity up as a header.
        /// </summary>
        const string Sql_Step_4_GetSplits =
            @"--Step_4_GetSplits
SELECT ROWID,
       FROM_WO_TYPE AS WORKORDER_TYPE,
       TO_WO_BASE_ID AS WORKORDER_BASE_ID,
       TO_WO_LOT_ID AS WORKORDER_LOT_ID,
       TO_WO_SPLIT_ID AS WORKORDER_SPLIT_ID,
       TO_WO_SUB_ID AS WORKORDER_SUB_ID,
       TO_WO_SEQ_NO AS OPERATION_SEQ_NO
FROM SPLIT_TRANS
WHERE(FROM_WO_TYPE = @WORKORDER_TYPE)
     AND (TO_WO_TYPE = @WORKORDER_TYPE)
     AND (FROM_WO_BASE_ID = @WORKORDER_BASE_ID)
     AND (FROM_WO_LOT_ID = @WORKORDER_LOT_ID)
     AND (FROM_WO_SPLIT_ID = @WORKORDER_SPLIT_ID)
     AND (FROM_WO_SUB_ID = @WORKORDER_SUB_ID)
     AND (FROM_WO_SEQ_NO = ISNULL(@OPERATION_SEQ_NO, FROM_WO_SEQ_NO))
ORDER BY WORKORDER_SUB_ID,
         OPERATION_SEQ_NO;";

        /// <summary>
        /// Inventory transactions posted against one requirement piece. Every filter, including
        /// OPERATION_SEQ_NO and REQ_PIECE_NO, is a plain equality, so a null operation or piece
        /// number on the node matches no rows. TRX_TYPE_STRING is derived from the transfer id,
        /// TYPE, CLASS and the order ids that are set. Because WORKORDER_BASE_ID is always present
        /// here, each branch that tests it resolves to its work-order label; for example TYPE 'I'
        /// with CLASS 'R' always yields 'Receipt from WO'. The labels must keep the exact spelling
        /// AssignNodeTypeBasedOnTrxType matches.
        /// </summary>
        const string Sql_Step_5_GetMaterialIssues =
            @"--Step_5_GetMaterialIssues
SELECT ROWID,
       WORKORDER_TYPE,
       WORKORDER_BASE_ID,
       WORKORDER_LOT_ID,
       WORKORDER_SPLIT_ID,
       WORKORDER_SUB_ID,
       OPERATION_SEQ_NO,
       REQ_PIECE_NO AS PIECE_NO,
       PART_ID,
       TYPE AS TRX_TYPE,
       CLASS,
       CASE
           WHEN transfer_trans_id IS NOT NULL
           THEN 'Transfer'
           ELSE(CASE TYPE
                    WHEN 'I'
                    THEN(CASE CLASS
                             WHEN 'R'
                             THEN(CASE
                                      WHEN WORKORDER_BASE_ID IS NOT NULL
                                      THEN 'Receipt from WO'
                                      WHEN PURC_ORDER_ID IS NOT NULL
                                      THEN 'Receipt from PO'
                                      ELSE 'Receipt'
                                  END)
                             WHEN 'A'
                             THEN 'Adjust-In'
                             WHEN 'C'
                             THEN 'Consign-In'
                             ELSE(CASE
                                      WHEN CUST_ORDER_ID IS NOT NULL
                                      THEN 'Shipment-Return'
                                      WHEN WORKORDER_BASE_ID IS NOT NULL
                                      THEN 'Issue-Return'
                                      ELSE 'Return'
                                  END)
                         END)
                    ELSE(CASE CLASS
                             WHEN 'R'
                             THEN(CASE
                                      WHEN WORKORDER_BASE_ID IS NOT NULL
                                      THEN 'Receipt-Return from WO'
                                      WHEN PURC_ORDER_ID IS NOT NULL
                                      THEN 'Receipt-Return from PO'
                                      ELSE 'Receipt-Return'
                                  END)
                             WHEN 'A'
                             THEN 'Adjust-Out'
                             WHEN 'C'
                             THEN 'Consign-Out'
                             ELSE(CASE
                                      WHEN CUST_ORDER_ID IS NOT NULL
                                      THEN 'Shipment'
                                      WHEN WORKORDER_BASE_ID IS NOT NULL
                                      THEN 'Issue'
                                  END)
                         END)
                END)
       END AS TRX_TYPE_STRING,
       QTY,
       TRANSACTION_DATE,
       TRANSACTION_ID
FROM INVENTORY_TRANS
WHERE(WORKORDER_TYPE = @WORKORDER_TYPE)
     AND (WORKORDER_BASE_ID = @WORKORDER_BASE_ID)
     AND (WORKORDER_LOT_ID = @WORKORDER_LOT_ID)
     AND (WORKORDER_SPLIT_ID = @WORKORDER_SPLIT_ID)
     AND (WORKORDER_SUB_ID = @WORKORDER_SUB_ID)
     AND (OPERATION_SEQ_NO = @OPERATION_SEQ_NO)
     AND (REQ_PIECE_NO = @PIECE_NO)
ORDER BY PIECE_NO,
         TRANSACTION_DATE,
         TRANSACTION_ID;";

        /// <summary>
        /// Incoming transactions (TYPE 'I') that supplied one outgoing transaction, found through
        /// the INV_TRANS_DIST rows whose OUT_TRANS_ID equals the parameter. An outgoing transaction
        /// drawn from three receipts returns three rows. TRX_TYPE_STRING uses the same CASE logic
        /// and labels as the material-issues query, so AssignNodeTypeBasedOnTrxType sorts these
        /// rows the same way. A receipt tied to a work order becomes 'Receipt from WO' and is
        /// expanded further into that work order's header.
        /// </summary>
        const string Sql_Step_6_GetSourceInTrxForOutTrxBasedOnFiFo =
            @"--Step_6_GetSourceInTrxForOutTrxBasedOnFiFo
SELECT INV_TRANS_DIST.OUT_TRANS_ID,
       INV_TRANS_DIST.IN_TRANS_ID,
       INVENTORY_TRANS.TRANSACTION_ID,
       INVENTORY_TRANS.WORKORDER_TYPE,
       INVENTORY_TRANS.WORKORDER_BASE_ID,
       INVENTORY_TRANS.WORKORDER_LOT_ID,
       INVENTORY_TRANS.WORKORDER_SPLIT_ID,
       INVENTORY_TRANS.WORKORDER_SUB_ID,
       INVENTORY_TRANS.OPERATION_SEQ_NO,
       INVENTORY_TRANS.REQ_PIECE_NO,
       INVENTORY_TRANS.CUST_ORDER_ID,
       INVENTORY_TRANS.CUST_ORDER_LINE_NO,
       INVENTORY_TRANS.PURC_ORDER_ID,
       INVENTORY_TRANS.PURC_ORDER_LINE_NO,
       INVENTORY_TRANS.QTY,
       INVENTORY_TRANS.TRANSACTION_DATE,
       INVENTORY_TRANS.WAREHOUSE_ID,
       INVENTORY_TRANS.LOCATION_ID,
       INVENTORY_TRANS.DESCRIPTION AS INV_TRX_DESC,
       INVENTORY_TRANS.USER_ID,
       CASE
           WHEN transfer_trans_id IS NOT NULL
           THEN 'Transfer'
           ELSE(CASE TYPE
                    WHEN 'I'
                    THEN(CASE CLASS
                             WHEN 'R'
                             THEN(CASE
                                      WHEN WORKORDER_BASE_ID IS NOT NULL
                                      THEN 'Receipt from WO'
                                      WHEN PURC_ORDER_ID IS NOT NULL
                                      THEN 'Receipt from PO'
                                      ELSE 'Receipt'
                                  END)
                             WHEN 'A'
                             THEN 'Adjust-In'
                             WHEN 'C'
                             THEN 'Consign-In'
                             ELSE(CASE
                                      WHEN CUST_ORDER_ID IS NOT NULL
                                      THEN 'Shipment-Return'
                                      WHEN WORKORDER_BASE_ID IS NOT NULL
                                      THEN 'Issue-Return'
                                      ELSE 'Return'
                                  END)
                         END)
                    ELSE(CASE CLASS
                             WHEN 'R'
                             THEN(CASE
                                      WHEN WORKORDER_BASE_ID IS NOT NULL
                                      THEN 'Receipt-Return from WO'
                                      WHEN PURC_ORDER_ID IS NOT NULL
                                      THEN 'Receipt-Return from PO'
                                      ELSE 'Receipt-Return'
                                  END)
                             WHEN 'A'
                             THEN 'Adjust-Out'
                             WHEN 'C'
                             THEN 'Consign-Out'
                             ELSE(CASE
                                      WHEN CUST_ORDER_ID IS NOT NULL
                                      THEN 'Shipment'
                                      WHEN WORKORDER_BASE_ID IS NOT NULL
                                      THEN 'Issue'
                                  END)
                         END)
                END)
       END AS TRX_TYPE_STRING,
       INVENTORY_TRANS.PART_ID
FROM INVENTORY_TRANS
     INNER JOIN INV_TRANS_DIST ON INVENTORY_TRANS.TRANSACTION_ID = INV_TRANS_DIST.IN_TRANS_ID
WHERE(INVENTORY_TRANS.TYPE = 'I')
     AND (INV_TRANS_DIST.OUT_TRANS_ID = @OUT_TRANS_ID);";

        /// <summary>
        /// Every incoming transaction for one part, oldest first; these become the children of the
        /// FIFO tree's part node. TRANSACTION_ID is also returned as IN_TRANS_ID, which step 7b
        /// requires. TOT_TRANS_COST adds the four actual cost columns. Z sums DIST_QTY and the
        /// distributed costs per incoming transaction, and the left join leaves those totals null
        /// for a receipt that nothing has drawn on yet. The labels here are shorter than in the
        /// other queries, for example a plain 'Receipt' with no PO or WO suffix.
        /// </summary>
        const string Sql_Step_6a_GetAllInTrxForPart =
            @"
--declare @PART_ID as varchar (50)
--set @PART_ID = 'A8000'
--Sql_Step_6a_GetAllInTrxForPart
SELECT        INVENTORY_TRANS.PART_ID, PART.DESCRIPTION AS PART_DESC, INVENTORY_TRANS.TRANSACTION_DATE, INVENTORY_TRANS.TRANSACTION_ID, INVENTORY_TRANS.WORKORDER_BASE_ID, 
                         INVENTORY_TRANS.WORKORDER_LOT_ID, INVENTORY_TRANS.WORKORDER_SPLIT_ID, INVENTORY_TRANS.WORKORDER_SUB_ID, INVENTORY_TRANS.OPERATION_SEQ_NO, INVENTORY_TRANS.REQ_PIECE_NO, 
                         INVENTORY_TRANS.CUST_ORDER_ID, INVENTORY_TRANS.CUST_ORDER_LINE_NO, INVENTORY_TRANS.PURC_ORDER_ID, INVENTORY_TRANS.PURC_ORDER_LINE_NO, INVENTORY_TRANS.QTY, 
                         INVENTORY_TRANS.WAREHOUSE_ID, INVENTORY_TRANS.LOCATION_ID, INVENTORY_TRANS.DESCRIPTION AS INV_TRX_DESC, INVENTORY_TRANS.USER_ID, CASE WHEN transfer_trans_id IS NOT NULL 
                         THEN 'Transfer' ELSE (CASE inventory_trans.type WHEN 'I' THEN (CASE inventory_trans.class WHEN 'R' THEN 'Receipt' WHEN 'A' THEN 'Adjust-In' WHEN 'C' THEN 'Consign-In' ELSE (CASE WHEN inventory_trans.cust_order_id
                          IS NULL THEN 'Issue-Return' ELSE 'Shipment-Return' END) END) 
                         ELSE (CASE inventory_trans.class WHEN 'R' THEN 'Receipt-Return' WHEN 'A' THEN 'Adjust-Out' WHEN 'C' THEN 'Consign-Out' ELSE (CASE WHEN inventory_trans.cust_order_id IS NULL THEN 'Issue' ELSE 'Shipment' END) 
                         END) END) END AS TRX_TYPE_STRING, INVENTORY_TRANS.TRANSACTION_ID AS IN_TRANS_ID, 
                         INVENTORY_TRANS.ACT_MATERIAL_COST + INVENTORY_TRANS.ACT_LABOR_COST + INVENTORY_TRANS.ACT_BURDEN_COST + INVENTORY_TRANS.ACT_SERVICE_COST AS TOT_TRANS_COST, 
                         INVENTORY_TRANS.COSTED_QTY, Z.TOT_DISTRIBUTED_QTY, Z.TOT_DISTRIBUTED_COST
FROM            INVENTORY_TRANS INNER JOIN
                         PART ON INVENTORY_TRANS.PART_ID = PART.ID LEFT OUTER JOIN
                             (SELECT        IN_TRANS_ID, SUM(DIST_QTY) AS TOT_DISTRIBUTED_QTY, SUM(ACT_MATERIAL_COST + ACT_LABOR_COST + ACT_BURDEN_COST + ACT_SERVICE_COST) AS TOT_DISTRIBUTED_COST
                               FROM            INV_TRANS_DIST
                               GROUP BY IN_TRANS_ID) AS Z ON INVENTORY_TRANS.TRANSACTION_ID = Z.IN_TRANS_ID
WHERE        (INVENTORY_TRANS.PART_ID = @PART_ID) AND (INVENTORY_TRANS.TYPE = 'I')
ORDER BY INVENTORY_TRANS.TRANSACTION_DATE, INVENTORY_TRANS.TRANSACTION_ID
";

        /// <summary>
        /// Outgoing transactions that consumed one incoming transaction, joined through
        /// INV_TRANS_DIST on OUT_TRANS_ID and ordered by date, then by id. Z totals DIST_QTY and
        /// cost per outgoing transaction across all the receipts it drew from, not only the one in
        /// the parameter. That inner join drops no row, because each row already has a distribution
        /// for its OUT_TRANS_ID. IsCoProduct is 'Y' when a CO_PRODUCT row matches the transaction's
        /// work order and part, otherwise 'N'. Labels here use different capitalization, and a null
        /// label becomes an empty string.
        /// </summary>
        const string Sql_Step_7_GetOutTrxForInTrxBasedOnFiFo =
            @"
--declare @IN_TRANS_ID as int
--set @IN_TRANS_ID = 930
--Step_7b_GetOutTrxForInTrxBasedOnFiFo
SELECT        INV_TRANS_DIST.IN_TRANS_ID, INV_TRANS_DIST.OUT_TRANS_ID, INVENTORY_TRANS.TRANSACTION_DATE, INVENTORY_TRANS.TRANSACTION_ID, 
                         ISNULL(CASE TYPE WHEN 'I' THEN (CASE class WHEN 'R' THEN (CASE WHEN INVENTORY_TRANS.WORKORDER_BASE_ID IS NOT NULL THEN 'Receipt From WO' ELSE (CASE WHEN PURC_ORDER_ID IS NOT NULL 
                         THEN 'Receipt From PO' ELSE 'Receipt' END) END) WHEN 'A' THEN 'Adjust-in' ELSE (CASE WHEN CUST_ORDER_ID IS NULL THEN 'Issue-Return' ELSE 'Shipment-Return' END) END) 
                         ELSE (CASE class WHEN 'R' THEN 'Receipt-Return' WHEN 'A' THEN 'Adjust-out' ELSE (CASE WHEN CUST_ORDER_ID IS NULL THEN 'Issue' ELSE 'Shipment' END) END) END, N'') AS TRX_TYPE_STRING, 
                         INVENTORY_TRANS.WORKORDER_TYPE, INVENTORY_TRANS.WORKORDER_BASE_ID, INVENTORY_TRANS.WORKORDER_LOT_ID, INVENTORY_TRANS.WORKORDER_SPLIT_ID, INVENTORY_TRANS.WORKORDER_SUB_ID, 
                         INVENTORY_TRANS.OPERATION_SEQ_NO, INVENTORY_TRANS.REQ_PIECE_NO AS PIECE_NO, INVENTORY_TRANS.CUST_ORDER_ID, INVENTORY_TRANS.CUST_ORDER_LINE_NO, INVENTORY_TRANS.PURC_ORDER_ID, 
                         INVENTORY_TRANS.PURC_ORDER_LINE_NO, INVENTORY_TRANS.PART_ID, INVENTORY_TRANS.QTY, ISNULL(INVENTORY_TRANS.DESCRIPTION, N'') AS INV_TRX_DESC, 
                         CASE WHEN CO_PRODUCT.WORKORDER_TYPE IS NULL THEN 'N' ELSE 'Y' END AS IsCoProduct, 
                         INVENTORY_TRANS.ACT_MATERIAL_COST + INVENTORY_TRANS.ACT_LABOR_COST + INVENTORY_TRANS.ACT_BURDEN_COST + INVENTORY_TRANS.ACT_SERVICE_COST AS TOT_TRANS_COST, 
                         INVENTORY_TRANS.COSTED_QTY, Z.TOT_DISTRIBUTED_QTY, Z.TOT_DISTRIBUTED_COST
FROM            INVENTORY_TRANS INNER JOIN
                         INV_TRANS_DIST ON INVENTORY_TRANS.TRANSACTION_ID = INV_TRANS_DIST.OUT_TRANS_ID INNER JOIN
                             (SELECT        OUT_TRANS_ID, SUM(DIST_QTY) AS TOT_DISTRIBUTED_QTY, SUM(ACT_MATERIAL_COST + ACT_LABOR_COST + ACT_BURDEN_COST + ACT_SERVICE_COST) AS TOT_DISTRIBUTED_COST
                               FROM            INV_TRANS_DIST AS INV_TRANS_DIST_1
                               GROUP BY OUT_TRANS_ID) AS Z ON INVENTORY_TRANS.TRANSACTION_ID = Z.OUT_TRANS_ID LEFT OUTER JOIN
                         CO_PRODUCT ON INVENTORY_TRANS.WORKORDER_TYPE = CO_PRODUCT.WORKORDER_TYPE AND INVENTORY_TRANS.WORKORDER_BASE_ID = CO_PRODUCT.WORKORDER_BASE_ID AND 
                         INVENTORY_TRANS.WORKORDER_LOT_ID = CO_PRODUCT.WORKORDER_LOT_ID AND INVENTORY_TRANS.WORKORDER_SPLIT_ID = CO_PRODUCT.WORKORDER_SPLIT_ID AND 
                         INVENTORY_TRANS.WORKORDER_SUB_ID = CO_PRODUCT.WORKORDER_SUB_ID AND INVENTORY_TRANS.PART_ID = CO_PRODUCT.PART_ID
WHERE        (INV_TRANS_DIST.IN_TRANS_ID = @IN_TRANS_ID)
ORDER BY INVENTORY_TRANS.TRANSACTION_DATE, INVENTORY_TRANS.TRANSACTION_ID
";

        /// <summary>
        /// Part details for database versions below 712, read from PART alone, so quantities are
        /// not per site and the SITE_ID parameter goes unused. FABRICATED, PURCHASED and
        /// ENGINEERING_MSTR become empty strings when null. This matters because callers compare
        /// FABRICATED with "Y" and call Trim on ENGINEERING_MSTR.
        /// </summary>
        const string Sql_Step_100_CompletePartInfo700 =
            @"
--Sql_Step_100_CompletePartInfo700
--DECLARE @PART_ID AS VARCHAR(50);
--SET @PART_ID = 'A8000';

SELECT PART.ID,
       PART.DESCRIPTION AS PART_DESC,
       PART.STOCK_UM,
       PART.PRODUCT_CODE,
       PART.COMMODITY_CODE,
       ISNULL( PART.FABRICATED,'') AS FABRICATED,
       ISNULL( PART.PURCHASED,'') AS PURCHASED,
       ISNULL(ENGINEERING_MSTR, N'') AS ENGINEERING_MSTR,
       QTY_ON_HAND,
       QTY_AVAILABLE_ISS,
       QTY_AVAILABLE_MRP,
       QTY_ON_ORDER,
       QTY_IN_DEMAND,
       QTY_COMMITTED
FROM PART
WHERE(PART.ID = @PART_ID)
 
";

        /// <summary>
        /// Part details for version 712 and later, with site-level quantities from PART_SITE.
        /// FABRICATED and PURCHASED fall back to PART when the site row holds null. The SITE_ID
        /// condition sits in the WHERE clause, so a part with no PART_SITE row for the site returns
        /// no row at all, and CompletePartInfo then leaves the node unchanged.
        /// </summary>
        const string Sql_Step_100_CompletePartInfo712 =
            @"
--Sql_Step_100_CompletePartInfo712
--DECLARE @PART_ID AS VARCHAR(50);
--SET @PART_ID = 'A8000';

--DECLARE @SITE_ID AS VARCHAR(50);
--SET @SITE_ID = 'MMC';

SELECT PART.ID,
       PART.DESCRIPTION AS PART_DESC,
       PART.STOCK_UM,
       PART.PRODUCT_CODE,
       PART.COMMODITY_CODE,
       ISNULL(PART_SITE.FABRICATED, PART.FABRICATED) AS FABRICATED,
       ISNULL(PART_SITE.PURCHASED, PART.PURCHASED) AS PURCHASED,
       ISNULL(PART_SITE.ENGINEERING_MSTR, N'') AS ENGINEERING_MSTR,
       PART_SITE.QTY_ON_HAND,
       PART_SITE.QTY_AVAILABLE_ISS,
       PART_SITE.QTY_AVAILABLE_MRP,
       PART_SITE.QTY_ON_ORDER,
       PART_SITE.QTY_IN_DEMAND,
       PART_SITE.QTY_COMMITTED
FROM PART
     LEFT OUTER JOIN PART_SITE ON PART.ID = PART_SITE.PART_ID
WHERE(PART.ID = @PART_ID)
     AND (PART_SITE.SITE_ID = @SITE_ID);
";
    /// <summary>
    /// Maps an outgoing transaction id to the key of the node first drawn for it, so step 7b links
    /// later occurrences to that node instead of adding a copy. It is created in the constructor
    /// and never cleared, so entries persist across builds on the same instance.
    /// </summary>
    private readonly Dictionary<int?, int> DictionaryOutTransactions;
    /// <summary>
    /// Maps a TYPE~BASE~LOT~SUB~SPLIT identity to the key of the header node expanded for it. Step
    /// 1a checks it before querying, so a work order or master reached along several paths, or
    /// around a cycle, is expanded once. Like the other dictionary, it is never cleared.
    /// </summary>
    private readonly Dictionary<string, int> WoOrMastersAlreadyExploded;
    /// <summary>
    /// After RefreshVisualInfo this supplies Sites and DbVersion. The first site becomes SiteId,
    /// and the version picks the part-info query.
    /// </summary>
    private readonly VisualInfoAllApps oVisualInfoAllApps;
    /// <summary>
    /// When true, header and sub-assembly nodes expand into operations, and requirements hang under
    /// each operation. When false, requirements attach directly to the header or sub-assembly.
    /// </summary>
    public bool ShowOperations { get; set; } = true;
    /// <summary>
    /// Gates step 3 in WhereUsedBuilder and WOTreeWithTransactionsBuilder.
    /// EngMastersExploderBuilder fetches requirements whatever this holds.
    /// </summary>
    public bool ShowRequirements { get; set; } = true;
    /// <summary>
    /// Passed to the 712 part-info query as SITE_ID. It stays an empty string when
    /// RefreshVisualInfo reports no sites.
    /// </summary>
    private string SiteId = "";

    public GenericDiagramBuilder()
    {
        // Counter for the next node key. Steps assign it to a child and then increment it, and the
        // Root case of three of the builders resets it to the root's key plus one.
        LastNodeIdAdded = 1;

        // GoXam reads each node's key from Key and its outgoing links from ToKeys, which is why
        // AddInfoRequiredForGoXam sets those before AddNode. Modifiable lets AddNode and
        // AddToNodeKey change the model during the build.
        LocalGraphModel = new GraphModel<TorsatraGenericNode, int>
        {
            Modifiable = true,
            NodeKeyPath = "Key",
            ToNodesPath = "ToKeys"
        };

        oVisualInfoAllApps = new VisualInfoAllApps();

        WoOrMastersAlreadyExploded = new Dictionary<string, int>();
        DictionaryOutTransactions = new Dictionary<int?, int>();
        ConnectionStringSysadmSql = string.Empty;
    }

    /// <summary>
    /// Must be set before Step_0_InitializeDiagramBuilder. It is handed to oVisualInfoAllApps, and
    /// every query opens a new connection with it.
    /// </summary>
    public string ConnectionStringSysadmSql { get; set; }

    /// <summary>
    /// Steps increment it after every child, and Step_0_InitializeDiagramBuilder decrements it once
    /// when the build ends.
    /// </summary>
    public int LastNodeIdAdded { get; set; }
    /// <summary>
    /// Read only by step 3, and only when DiagramType is WOTreeWithTransactions. Requirement rows
    /// whose FABRICATED is not "Y" are then dropped before they take a key.
    /// </summary>
    public bool ShowOnlyFabRequerements { get; set; }
    /// <summary>
    /// When false, each header fetched in step 1a is registered in WoOrMastersAlreadyExploded. When
    /// true nothing is registered, so the lookup never hits and a repeated work order or master is
    /// expanded again every time it appears.
    /// </summary>
    public bool IncludeAlreadyExplodedWoOrEngMasters { get; set; }

    /// <summary>
    /// Selects the builder used for every node of a build. A value without a case in the
    /// controller's switch builds nothing.
    /// </summary>
    public TorsatraDiagramType DiagramType { get; set; }

    /// <summary>
    /// Filled only when useGraphModel is true. Each child added by a step becomes a GoXam node
    /// keyed by Key.
    /// </summary>
    public GraphModel<TorsatraGenericNode, int> LocalGraphModel { get; set; }

    /// <summary>
    /// Entry point for a build rooted at node. The connection string is copied and the app info
    /// refreshed before any query, because CompletePartInfo depends on DbVersion and SiteId.
    /// Expansion runs synchronously and recursively below node. A failure anywhere comes out as an
    /// ApplicationException whose message stacks each wrapper's prefix, outermost first: "Error in
    /// Step_0_InitializeDiagramBuilder", then "Error in Step_0_MainBuilderController", then the
    /// builder and step prefixes, and finally the original error text.
    /// </summary>
    public void Step_0_InitializeDiagramBuilder(TorsatraGenericNode node, bool useGraphModel, bool populateChildren,
        TorsatraNodeStyles torsatraNodeStyles = null)
    {
        try
        {
            oVisualInfoAllApps.ConnectionStringSysadmSql = ConnectionStringSysadmSql;
            oVisualInfoAllApps.RefreshVisualInfo();
            // With no sites, SiteId keeps its current value, which is empty on a new instance.
            if (oVisualInfoAllApps.Sites.Count > 0)
                SiteId = oVisualInfoAllApps.Sites[0];
            Step_0_BuildDiagramMainController(node, useGraphModel, populateChildren);

            // Each step increments the counter after its last child, so the counter ends one past
            // the last value used; this undoes that final increment.
            LastNodeIdAdded--;
        }
        catch (Exception ex)
        {
            throw new ApplicationException("Error in Step_0_InitializeDiagramBuilder\r\n" + ex.Message);
        }
    }

    /// <summary>
    /// Re-entered for every child a step creates, so every builder and step reaches the next level
    /// only through this method. DiagramType stays fixed for the whole build. A node whose
    /// DiagramType has no case falls out of the switch unexpanded.
    /// </summary>
    void Step_0_BuildDiagramMainController(TorsatraGenericNode node, bool useGraphModel, bool populateChildren)
    {
        try
        {
            switch (DiagramType)
            {
                case TorsatraDiagramType.WOTreeWithTransactions:
                    WOTreeWithTransactionsBuilder(node, useGraphModel, populateChildren);
                    break;
                case TorsatraDiagramType.FiFoTree:
                    FifoBuilder(node, useGraphModel, populateChildren);
                    break;
                case TorsatraDiagramType.WhereUsedTree:
                    WhereUsedBuilder(node, useGraphModel, populateChildren);
                    break;
                case TorsatraDiagramType.EngMastersExploder:
                    EngMastersExploderBuilder(node, useGraphModel, populateChildren);
                    break;
            }
        }
        catch (Exception ex)
        {
            throw new ApplicationException("Error in Step_0_MainBuilderController\r\n" + ex.Message);
        }
    }

    /// <summary>
    /// FIFO diagram. A Root with a part id gets one Part node, the Part gets all its incoming
    /// transactions, and each incoming transaction gets the outgoing transactions that drew on it.
    /// Other node types, OutTransaction among them, have no case and there is no default, so
    /// expansion stops there without error.
    /// </summary>
    void FifoBuilder(TorsatraGenericNode node, bool useGraphModel, bool populateChildren)
    {
        try
        {
            switch (node.NodeType)
            {
                case NodeType.Root:
                    // A Root without PART_ID yields an empty diagram rather than an error.
                    if (node.PART_ID == null) return;

                    Step_1c_AddTopPartToFifoTree(node, useGraphModel, populateChildren);

                    break;
                case NodeType.Part:
                    // Step 6a calls Equals on PART_ID, which would throw on null, so null is
                    // filtered out here first.
                    if (node.PART_ID == null) return;

                    Step_6a_GetAllInTrxForPart(node, useGraphModel, populateChildren);

                    break;
                case NodeType.InTransaction:
                    Step_7b_GetOutTrxForInTrxBasedOnFiFo(node, useGraphModel, populateChildren);
                    break;
            }
        }
        catch (Exception ex)
        {
            throw new ApplicationException("Error in WhereUsedBuilder\r\n" + ex.Message);
        }
    }

    /// <summary>
    /// Where-used diagram. Each case runs the step that produces children for that node type, then
    /// jumps to the shared terminal case, which returns. Steps recurse into their children before
    /// returning, so the whole subtree below node is complete when this method exits. Node types
    /// absent from the case list reach default and throw.
    /// </summary>
    void WhereUsedBuilder(TorsatraGenericNode node, bool useGraphModel, bool populateChildren)
    {
        try
        {
            switch (node.NodeType)
            {
                case NodeType.Root:
                    // Keys below the root start right after the root's own key; a root with key 5
                    // gives its first header key 6.
                    LastNodeIdAdded = node.Key + 1;
                    Step_1a_GetWoOrEngMasterHeader(node, useGraphModel, populateChildren);
                    // Jumping to the Part case only ends this call. The header's expansion has
                    // already happened inside step 1a through the controller.
                    goto case NodeType.Part;
                case NodeType.WorkOrderHeader:
                case NodeType.EngMasterHeader:
                    // With operations shown, requirements and splits are fetched per operation
                    // node, so the header skips them.
                    if (ShowOperations)
                    {
                        Step_2_GetOperations(node, useGraphModel, populateChildren);
                        goto case NodeType.Part;
                    }

                    if (ShowRequirements) Step_3_GetRequirements(node, useGraphModel, populateChildren);
                    // Splits are fetched here whatever ShowRequirements holds.
                    Step_4_GetSplits(node, useGraphModel, populateChildren);
                    goto case NodeType.Part;
                case NodeType.Operation:
                    if (ShowRequirements) Step_3_GetRequirements(node, useGraphModel, populateChildren);
                    Step_4_GetSplits(node, useGraphModel, populateChildren);
                    goto case NodeType.Part;
                case NodeType.Requirement:
                    Step_5_GetMaterialIssues(node, useGraphModel, populateChildren);
                    goto case NodeType.Part;
                case NodeType.SubAssembly:
                    // A sub-assembly node carries its parent work order's identity, with
                    // WORKORDER_SUB_ID replaced by its own sub id in step 3. These queries
                    // therefore read the sub-assembly's own operations or requirements.
                    if (ShowOperations)
                    {
                        Step_2_GetOperations(node, useGraphModel, populateChildren);
                        goto case NodeType.Part;
                    }

                    // Clearing the sequence number makes the requirements query's ISNULL condition
                    // match every operation of the sub-assembly, not only the parent operation the
                    // row came from.
                    node.OPERATION_SEQ_NO = null;
                    if (ShowRequirements) Step_3_GetRequirements(node, useGraphModel, populateChildren);
                    goto case NodeType.Part;
                case NodeType.Split:
                    // A split node holds the destination work order's identity, so looking up its
                    // header continues the tree into the split-off work order.
                    Step_1a_GetWoOrEngMasterHeader(node, useGraphModel, populateChildren);
                    goto case NodeType.Part;
                case NodeType.IssueToWorkOrder:
                    // An issue is traced back to the incoming transactions it consumed, using the
                    // FIFO distribution rows.
                    Step_6_GetSourceInTrxForOutTrxBasedOnFiFo(node, useGraphModel, populateChildren);
                    goto case NodeType.Part;
                case NodeType.ReceivedFromWorkOrder:
                    // A receipt from a work order continues into that work order's header, subject
                    // to the already-exploded check.
                    Step_1a_GetWoOrEngMasterHeader(node, useGraphModel, populateChildren);
                    goto case NodeType.Part;
                case NodeType.OutTransaction:
                    Step_6_GetSourceInTrxForOutTrxBasedOnFiFo(node, useGraphModel, populateChildren);
                    goto case NodeType.Part;
                case NodeType.InTransaction:
                    Step_7b_GetOutTrxForInTrxBasedOnFiFo(node, useGraphModel, populateChildren);
                    goto case NodeType.Part;
                default:
                    throw new ArgumentOutOfRangeException();
                // Terminal types; nothing is fetched below them. WoOrMasterAlreadyExploded and
                // MissingEngMaster are the placeholders step 1a adds, and ending here is what
                // stops the recursion on repeats.
                case NodeType.Part:
                case NodeType.CustomerOrder:
                case NodeType.PurchaseOrder:
                case NodeType.Undefined:
                case NodeType.ShipToCustomerOrder:
                case NodeType.ShipReturnFromCustomerOrder:
                case NodeType.IssueReturnFromWorkOrder:
                case NodeType.ReceiveReturnFromWorkOrder:
                case NodeType.ReceivedFromPO:
                case NodeType.ReceiveReturnFromPO:
                case NodeType.ReceiveFromUndefinedSource:
                case NodeType.AdjustIn:
                case NodeType.AdjustOut:
                case NodeType.TransferBetweenLoc:
                case NodeType.WoOrMasterAlreadyExploded:
                case NodeType.MissingEngMaster:
                    return;
            }
        }
        catch (Exception ex)
        {
            throw new ApplicationException("Error in WhereUsedBuilder\r\n" + ex.Message);
        }
    }

    /// <summary>
    /// Work-order tree with transactions. It follows the same flow as WhereUsedBuilder, with these
    /// differences. EngMasterHeader is not among the cases, so a master header reaching this
    /// builder goes to default and throws. A header without operations gets splits only when
    /// ShowRequirements is true. Step 3 applies the ShowOnlyFabRequerements filter only under this
    /// diagram type.
    /// </summary>
    void WOTreeWithTransactionsBuilder(TorsatraGenericNode node, bool useGraphModel, bool populateChildren)
    {
        try
        {
            switch (node.NodeType)
            {
                case NodeType.Root:
                    LastNodeIdAdded = node.Key + 1;
                    Step_1a_GetWoOrEngMasterHeader(node, useGraphModel, populateChildren);
                    goto case NodeType.Part;
                case NodeType.WorkOrderHeader:
                    if (ShowOperations)
                    {
                        Step_2_GetOperations(node, useGraphModel, populateChildren);
                        goto case NodeType.Part;
                    }

                    // With requirements hidden, the header gets neither requirements nor splits.
                    if (!ShowRequirements) goto case NodeType.Part;
                    Step_3_GetRequirements(node, useGraphModel, populateChildren);
                    Step_4_GetSplits(node, useGraphModel, populateChildren);
                    goto case NodeType.Part;
                case NodeType.Operation:
                    // The same rule holds per operation: no requirements and no splits when
                    // ShowRequirements is false.
                    if (!ShowRequirements) goto case NodeType.Part;
                    Step_3_GetRequirements(node, useGraphModel, populateChildren);
                    Step_4_GetSplits(node, useGraphModel, populateChildren);
                    goto case NodeType.Part;
                case NodeType.Requirement:
                    // Each requirement piece is expanded into the inventory transactions posted
                    // against it.
                    Step_5_GetMaterialIssues(node, useGraphModel, populateChildren);
                    goto case NodeType.Part;
                case NodeType.SubAssembly:

                    if (ShowOperations)
                    {
                        Step_2_GetOperations(node, useGraphModel, populateChildren);
                        goto case NodeType.Part;
                    }

                    // Cleared so step 3 returns the requirements of every operation of the
                    // sub-assembly.
                    node.OPERATION_SEQ_NO = null;
                    if (ShowRequirements) Step_3_GetRequirements(node, useGraphModel, populateChildren);
                    goto case NodeType.Part;
                case NodeType.Split:
                    Step_1a_GetWoOrEngMasterHeader(node, useGraphModel, populateChildren);
                    goto case NodeType.Part;
                case NodeType.IssueToWorkOrder:
                    Step_6_GetSourceInTrxForOutTrxBasedOnFiFo(node, useGraphModel, populateChildren);
                    goto case NodeType.Part;
                case NodeType.ReceivedFromWorkOrder:
                    Step_1a_GetWoOrEngMasterHeader(node, useGraphModel, populateChildren);
                    goto case NodeType.Part;
                case NodeType.OutTransaction:
                    Step_6_GetSourceInTrxForOutTrxBasedOnFiFo(node, useGraphModel, populateChildren);
                    goto case NodeType.Part;
                case NodeType.InTransaction:
                    // Incoming transactions are followed forward to the outgoing transactions that
                    // consumed them.
                    Step_7b_GetOutTrxForInTrxBasedOnFiFo(node, useGraphModel, populateChildren);
                    goto case NodeType.Part;
                default:
                    throw new ArgumentOutOfRangeException();
                case NodeType.Part:
                case NodeType.CustomerOrder:
                case NodeType.PurchaseOrder:
                case NodeType.Undefined:
                case NodeType.ShipToCustomerOrder:
                case NodeType.ShipReturnFromCustomerOrder:
                case NodeType.IssueReturnFromWorkOrder:
                case NodeType.ReceiveReturnFromWorkOrder:
                case NodeType.ReceivedFromPO:
                case NodeType.ReceiveReturnFromPO:
                case NodeType.ReceiveFromUndefinedSource:
                case NodeType.AdjustIn:
                case NodeType.AdjustOut:
                case NodeType.TransferBetweenLoc:
                case NodeType.WoOrMasterAlreadyExploded:
                case NodeType.MissingEngMaster:
                    return;
            }
        }
        catch (Exception ex)
        {
            throw new ApplicationException("Error in WO Tree With Transactions Builder\r\n" + ex.Message);
        }
    }

    /// <summary>
    /// Engineering-master explosion. Headers expand into operations or requirements, and each
    /// fabricated requirement is exploded into the engineering master named by its part's
    /// ENGINEERING_MSTR, repeating down the bill of material. Splits and transactions are never
    /// fetched. WoOrMasterAlreadyExploded doubles as the shared exit. Any other node type, such as
    /// Split, reaches default and throws with the type name passed to the exception.
    /// </summary>
    void EngMastersExploderBuilder(TorsatraGenericNode node, bool useGraphModel, bool populateChildren)
    {
        try
        {
            switch (node.NodeType)
            {
                case NodeType.Root:
                    LastNodeIdAdded = node.Key + 1;
                    Step_1a_GetWoOrEngMasterHeader(node, useGraphModel, populateChildren);
                    goto case NodeType.WoOrMasterAlreadyExploded;
                case NodeType.WorkOrderHeader:
                case NodeType.EngMasterHeader:
                    if (ShowOperations)
                    {
                        Step_2_GetOperations(node, useGraphModel, populateChildren);
                        goto case NodeType.WoOrMasterAlreadyExploded;
                    }

                    // Cleared so step 3 returns requirements across all operations when operations
                    // are hidden.
                    node.OPERATION_SEQ_NO = null;
                    Step_3_GetRequirements(node, useGraphModel, populateChildren);
                    goto case NodeType.WoOrMasterAlreadyExploded;
                case NodeType.Operation:
                    // ShowRequirements is not consulted in this builder.
                    Step_3_GetRequirements(node, useGraphModel, populateChildren);
                    goto case NodeType.WoOrMasterAlreadyExploded;

                case NodeType.Requirement:
                    // Any FABRICATED value other than "Y", including empty or null, stops here.
                    // The value was set by CompletePartInfo in step 3.
                    if (node.FABRICATED != "Y") goto case NodeType.WoOrMasterAlreadyExploded;

                    // The true flag makes step 1a look up a type M header with base id PART_ID,
                    // lot id ENGINEERING_MSTR, and split and sub "0", instead of using the node's
                    // own work-order fields.
                    Step_1a_GetWoOrEngMasterHeader(node, useGraphModel, populateChildren, true);
                    goto case NodeType.WoOrMasterAlreadyExploded;

                case NodeType.SubAssembly:
                    if (ShowOperations)
                    {
                        Step_2_GetOperations(node, useGraphModel, populateChildren);
                        goto case NodeType.WoOrMasterAlreadyExploded;
                    }

                    node.OPERATION_SEQ_NO = null;
                    Step_3_GetRequirements(node, useGraphModel, populateChildren);
                    goto case NodeType.WoOrMasterAlreadyExploded;
                default:
                    throw new ArgumentOutOfRangeException("node type not found\r\n" + node.NodeType);
                case NodeType.WoOrMasterAlreadyExploded:
                case NodeType.Part:
                case NodeType.MissingEngMaster:
                    return;
            }
        }
        catch (Exception ex)
        {
            throw new ApplicationException("Error in EngMastersExploderBuilder\r\n" + ex.Message);
        }
    }

    /// <summary>
    /// Fetches the header or headers for a node's work order or engineering master and expands each
    /// one. A hit in WoOrMastersAlreadyExploded adds a single WoOrMasterAlreadyExploded node
    /// instead of querying, and an empty result adds a MissingEngMaster node. Both placeholders sit
    /// at the parent's Level and end expansion in every builder. Real headers get Level one deeper
    /// than the parent, whereas nodes from the other steps share their parent's Level.
    /// </summary>
    void Step_1a_GetWoOrEngMasterHeader(TorsatraGenericNode node, bool useGraphModel, bool populateChildren,
        bool forceLogicToLookForEngMasters = false)
    {
        try
        {
            using (var oSqlConnection = new SqlConnection(ConnectionStringSysadmSql))
            {
                // Returns the key of the node expanded first for this identity, or -1.
                var index = IsWoOrMasterAlreadyExploded(node, forceLogicToLookForEngMasters);

                if (index != -1)
                {
                    //this work order type was already exploded, so just add one node and return

                    var tempNode = new TorsatraGenericNode();
                    // The text names the first node's key, for example "... in node key: 42", so a
                    // reader can find the expanded copy.
                    tempNode.NodeType = NodeType.WoOrMasterAlreadyExploded;
                    tempNode.Text = EnumHelper.GetEnumDescription(NodeType.WoOrMasterAlreadyExploded) +
                                    " in node key: " + index;
                    tempNode.Level = node.Level;
                    tempNode.Key = LastNodeIdAdded;
                    LastNodeIdAdded++;

                    if (useGraphModel)
                    {
                        AddInfoRequiredForGoXam(node, tempNode);
                        // Besides the parent link, the placeholder also gets a link to the node
                        // already expanded, so in the graph it points at the original.
                        LocalGraphModel.AddToNodeKey(tempNode, index);
                    }

                    // Children receives only the placeholder; the original subtree is not
                    // duplicated.
                    if (populateChildren) node.Children.Add(tempNode);

                    // The placeholder's type is terminal, so this call returns immediately.
                    Step_0_BuildDiagramMainController(tempNode, useGraphModel, populateChildren);
                    return;
                }

                var parameters = new DynamicParameters();
                // PART_ID and ENGINEERING_MSTR must be non-null, since Trim is called on both.
                // CompletePartInfo turns a null ENGINEERING_MSTR in the part row into an empty
                // string.
                if (forceLogicToLookForEngMasters)
                {
                    parameters.Add("@WORKORDER_TYPE", "M");
                    parameters.Add("@WORKORDER_BASE_ID", node.PART_ID.Trim(), dbType: DbType.String);
                    parameters.Add("@WORKORDER_LOT_ID", node.ENGINEERING_MSTR.Trim(), dbType: DbType.String);
                    parameters.Add("@WORKORDER_SPLIT_ID", "0", dbType: DbType.String);
                    parameters.Add("@WORKORDER_SUB_ID", "0", dbType: DbType.String);
                }
                else
                {
                    // All five work-order fields must be non-null, since each is trimmed.
                    parameters.Add("@WORKORDER_TYPE", node.WORKORDER_TYPE.Trim(), dbType: DbType.String);
                    parameters.Add("@WORKORDER_BASE_ID", node.WORKORDER_BASE_ID.Trim(), dbType: DbType.String);
                    parameters.Add("@WORKORDER_LOT_ID", node.WORKORDER_LOT_ID.Trim(), dbType: DbType.String);
                    parameters.Add("@WORKORDER_SPLIT_ID", node.WORKORDER_SPLIT_ID.Trim(), dbType: DbType.String);
                    parameters.Add("@WORKORDER_SUB_ID", node.WORKORDER_SUB_ID.Trim(), dbType: DbType.String);
                }

                var sqlCommand = Sql_Step_1_GetWoOrEngMastersHeaders;

                // LIKE matching can return several rows, and each one becomes a header.
                var list = oSqlConnection.Query<TorsatraGenericNode>(sqlCommand, parameters).ToList();

                if (list.Count > 0)
                {
                    foreach (var tempNode in list)
                    {
                        // Only types W and M set NodeType and Text here, as "W BASE \ LOT -
                        // description". Any other type keeps the NodeType the new node was created
                        // with and gets no text.
                        switch (tempNode.WORKORDER_TYPE)
                        {
                            case "W":
                                tempNode.NodeType = NodeType.WorkOrderHeader;
                                tempNode.Text = tempNode.WORKORDER_TYPE + " " + tempNode.WORKORDER_BASE_ID + " \\ " +
                                                tempNode.WORKORDER_LOT_ID + " - " + tempNode.PART_DESC;
                                break;
                            case "M":
                                tempNode.NodeType = NodeType.EngMasterHeader;
                                tempNode.Text = tempNode.WORKORDER_TYPE + " " + tempNode.WORKORDER_BASE_ID + " \\ " +
                                                tempNode.WORKORDER_LOT_ID + " - " + tempNode.PART_DESC;
                                break;
                        }

                        // A header row with no part carries PART_ID as an empty string, not null,
                        // so the part lookup still runs. It leaves the node unchanged when no part
                        // matches.
                        CompletePartInfo(tempNode);

                        tempNode.Level = node.Level + 1;
                        tempNode.Key = LastNodeIdAdded;
                        LastNodeIdAdded++;
                        // Registration follows key assignment, so the dictionary stores this
                        // header's key. Add throws on an identity already present, and that
                        // surfaces as an ApplicationException from this step.
                        if (!IncludeAlreadyExplodedWoOrEngMasters)
                        {
                            AddWoOrMasterToReferenceDictionaryToAvoidCycles(tempNode);
                        }

                        if (useGraphModel) AddInfoRequiredForGoXam(node, tempNode);

                        if (populateChildren) node.Children.Add(tempNode);

                        // The recursion finishes one header's entire subtree before the next row
                        // is processed. With two headers, the first might take key 6 and its
                        // subtree 7 to 20, leaving 21 for the second.
                        Step_0_BuildDiagramMainController(tempNode, useGraphModel, populateChildren);
                    }
                }
                else
                {
                    //If work order didn't find the corresponding eng master
                    var tempNode = new TorsatraGenericNode
                    {
                        NodeType = NodeType.MissingEngMaster,
                        Text = "Missing Eng Master for Part: " + node.PART_ID + " - " + node.PART_DESC,
                        Level = node.Level,
                        Key = LastNodeIdAdded
                    };
                    // The placeholder above is created for any empty result, including a plain
                    // work-order lookup that matches nothing, and takes the current counter value
                    // as its key.
                    LastNodeIdAdded++;

                    if (useGraphModel) AddInfoRequiredForGoXam(node, tempNode);

                    if (populateChildren) node.Children.Add(tempNode);

                    // MissingEngMaster is terminal, so this call returns immediately.
                    Step_0_BuildDiagramMainController(tempNode, useGraphModel, populateChildren);
                }
            }
        }
        catch (Exception ex)
        {
            throw new ApplicationException("Error in Step_1a_GetWoOrEngMasterHeader\r\n" + ex.Message);
        }
    }

    /// <summary>
    /// Creates the single Part node under a FIFO root, fills it with part info, and expands it into
    /// its incoming transactions through FifoBuilder's Part case. Its key is always 1, whatever the
    /// counter holds, although the counter is still incremented.
    /// </summary>
    void Step_1c_AddTopPartToFifoTree(TorsatraGenericNode node, bool useGraphModel, bool populateChilden)
    {
        try
        {
            var tempNode = new TorsatraGenericNode
            {
                NodeType = NodeType.Part,
                PART_ID = node.PART_ID,
                Category = "Part",
                Level = node.Level,
                Key = 1
            };

            CompletePartInfo(tempNode);

            LastNodeIdAdded++;

            if (useGraphModel) AddInfoRequiredForGoXam(node, tempNode);

            if (populateChilden) node.Children.Add(tempNode);

            Step_0_BuildDiagramMainController(tempNode, useGraphModel, populateChilden);
        }
        catch (Exception ex)
        {
            throw new ApplicationException("Error in Step_1c_AddTopPartToFifoTree\r\n" + ex.Message);
        }
    }

    /// <summary>
    /// Operation rows become children at the parent's Level, each with text "sequence resource", so
    /// sequence 10 on resource X reads "10 X". Each row carries its own WORKORDER_* fields and
    /// OPERATION_SEQ_NO. When the builders later call steps 3 and 4 on that operation node, those
    /// queries are narrowed to this one operation.
    /// </summary>
    void Step_2_GetOperations(TorsatraGenericNode node, bool useGraphModel, bool populateChilden)
    {
        //Lets find the opertions for this wo
        try
        {
            using (var oSqlConnection = new SqlConnection(ConnectionStringSysadmSql))
            {
                var parameters = new DynamicParameters();
                parameters.Add("@WORKORDER_TYPE", node.WORKORDER_TYPE.Trim(), dbType: DbType.String);
                parameters.Add("@WORKORDER_BASE_ID", node.WORKORDER_BASE_ID.Trim(), dbType: DbType.String);
                parameters.Add("@WORKORDER_LOT_ID", node.WORKORDER_LOT_ID.Trim(), dbType: DbType.String);
                parameters.Add("@WORKORDER_SPLIT_ID", node.WORKORDER_SPLIT_ID.Trim(), dbType: DbType.String);
                parameters.Add("@WORKORDER_SUB_ID", node.WORKORDER_SUB_ID.Trim(), dbType: DbType.String);

                var list = oSqlConnection.Query<TorsatraGenericNode>(Sql_Step_2_GetOperations, parameters).ToList();

                foreach (var tempNode in list)
                {
                    tempNode.NodeType = NodeType.Operation;
                    tempNode.Text = tempNode.OPERATION_SEQ_NO + " " + tempNode.RESOURCE_ID;
                    tempNode.Level = node.Level;
                    tempNode.Key = LastNodeIdAdded;
                    LastNodeIdAdded++;

                    if (useGraphModel) AddInfoRequiredForGoXam(node, tempNode);

                    if (populateChilden) node.Children.Add(tempNode);

                    Step_0_BuildDiagramMainController(tempNode, useGraphModel, populateChilden);
                }
            }
        }
        catch (Exception ex)
        {
            throw new ApplicationException("Error in Step_2_GetOperations\r\n" + ex.Message);
        }
    }

    /// <summary>
    /// Requirement rows become Requirement or SubAssembly children at the parent's Level. Part info
    /// is filled first, because FABRICATED drives both the filter below and the explosion in
    /// EngMastersExploderBuilder. A null OPERATION_SEQ_NO on node means requirements from every
    /// operation.
    /// </summary>
    void Step_3_GetRequirements(TorsatraGenericNode node, bool useGraphModel, bool populateChilden)
    {
        //Lets find the requirements for this wo
        try
        {
            using (var oSqlConnection = new SqlConnection(ConnectionStringSysadmSql))
            {
                var parameters = new DynamicParameters();
                parameters.Add("@WORKORDER_TYPE", node.WORKORDER_TYPE.Trim(), dbType: DbType.String);
                parameters.Add("@WORKORDER_BASE_ID", node.WORKORDER_BASE_ID.Trim(), dbType: DbType.String);
                parameters.Add("@WORKORDER_LOT_ID", node.WORKORDER_LOT_ID.Trim(), dbType: DbType.String);
                parameters.Add("@WORKORDER_SPLIT_ID", node.WORKORDER_SPLIT_ID.Trim(), dbType: DbType.String);
                parameters.Add("@WORKORDER_SUB_ID", node.WORKORDER_SUB_ID.Trim(), dbType: DbType.String);
                parameters.Add("@OPERATION_SEQ_NO", node.OPERATION_SEQ_NO, dbType: DbType.Int16);

                var list = oSqlConnection.Query<TorsatraGenericNode>(Sql_Step_3_GetRequirements, parameters).ToList();

                foreach (var tempNode in list)
                {
                    CompletePartInfo(tempNode);
                    // A row without a subordinate sub id is a material piece, with text "piece
                    // part - description".
                    if (tempNode.SUBORD_WO_SUB_ID == null)
                    {
                        tempNode.NodeType = NodeType.Requirement;
                        tempNode.Text = tempNode.PIECE_NO + " " + tempNode.PART_ID + " - " + tempNode.PART_DESC;
                    }
                    else
                    {
                        tempNode.NodeType = NodeType.SubAssembly;
                        // Overwriting the sub id turns the node into a reference to the
                        // sub-assembly itself. Type, base, lot and split stay those of the parent,
                        // so type W, base B and sub 2 reads "W B-2", and later queries on this
                        // node read that sub-assembly.
                        tempNode.WORKORDER_SUB_ID = tempNode.SUBORD_WO_SUB_ID;
                        tempNode.Text = tempNode.WORKORDER_TYPE + " " + tempNode.WORKORDER_BASE_ID +
                                        "-" + tempNode.WORKORDER_SUB_ID;
                    }

                    // The filter runs after classification and before a key is taken, so a skipped
                    // row consumes no key and never appears. Sub-assemblies are never filtered.
                    if (tempNode.NodeType == NodeType.Requirement && DiagramType == TorsatraDiagramType.WOTreeWithTransactions &&
                        ShowOnlyFabRequerements && tempNode.FABRICATED != "Y") continue;

                    tempNode.Level = node.Level;
                    tempNode.Key = LastNodeIdAdded;
                    LastNodeIdAdded++;

                    if (useGraphModel) AddInfoRequiredForGoXam(node, tempNode);

                    if (populateChilden) node.Children.Add(tempNode);

                    Step_0_BuildDiagramMainController(tempNode, useGraphModel, populateChilden);
                }
            }
        }
        catch (Exception ex)
        {
            throw new ApplicationException("Error in Step_3_GetRequirements\r\n" + ex.Message);
        }
    }

    /// <summary>
    /// Each split row becomes a Split child holding the destination work order's identity. The
    /// controller then sends it to step 1a, which fetches that work order's header.
    /// </summary>
    void Step_4_GetSplits(TorsatraGenericNode node, bool useGraphModel, bool populateChilden)
    {
        //Lets find the splits for this wo
        try
        {
            using (var oSqlConnection = new SqlConnection(ConnectionStringSysadmSql))
            {
                var parameters = new DynamicParameters();
                parameters.Add("@WORKORDER_TYPE", node.WORKORDER_TYPE.Trim(), dbType: DbType.String);
                parameters.Add("@WORKORDER_BASE_ID", node.WORKORDER_BASE_ID.Trim(), dbType: DbType.String);
                parameters.Add("@WORKORDER_LOT_ID", node.WORKORDER_LOT_ID.Trim(), dbType: DbType.String);
                parameters.Add("@WORKORDER_SPLIT_ID", node.WORKORDER_SPLIT_ID.Trim(), dbType: DbType.String);
                parameters.Add("@WORKORDER_SUB_ID", node.WORKORDER_SUB_ID.Trim(), dbType: DbType.String);
                parameters.Add("@OPERATION_SEQ_NO", node.OPERATION_SEQ_NO, dbType: DbType.Int16);
                var list = oSqlConnection.Query<TorsatraGenericNode>(Sql_Step_4_GetSplits, parameters).ToList();

                foreach (var tempNode in list)
                {
                    tempNode.NodeType = NodeType.Split;
                    // Text is the enum name, "Split".
                    tempNode.Text = NodeType.Split.ToString();
                    tempNode.Level = node.Level;
                    tempNode.Key = LastNodeIdAdded;
                    LastNodeIdAdded++;

                    if (useGraphModel) AddInfoRequiredForGoXam(node, tempNode);

                    if (populateChilden) node.Children.Add(tempNode);

                    Step_0_BuildDiagramMainController(tempNode, useGraphModel, populateChilden);
                }
            }
        }
        catch (Exception ex)
        {
            throw new ApplicationException("Error in Step_4_GetSplits\r\n" + ex.Message);
        }
    }

    /// <summary>
    /// Each transaction row is typed from its label and expanded according to that type. For
    /// example, an "Issue" row becomes IssueToWorkOrder and is traced back through step 6, while a
    /// label with no mapping becomes Undefined and stops.
    /// </summary>
    void Step_5_GetMaterialIssues(TorsatraGenericNode node, bool useGraphModel, bool populateChilden)
    {
        //Lets find the inventory trans for this wo/piece
        try
        {
            using (var oSqlConnection = new SqlConnection(ConnectionStringSysadmSql))
            {
                var parameters = new DynamicParameters();
                parameters.Add("@WORKORDER_TYPE", node.WORKORDER_TYPE.Trim(), dbType: DbType.String);
                parameters.Add("@WORKORDER_BASE_ID", node.WORKORDER_BASE_ID.Trim(), dbType: DbType.String);
                parameters.Add("@WORKORDER_LOT_ID", node.WORKORDER_LOT_ID.Trim(), dbType: DbType.String);
                parameters.Add("@WORKORDER_SPLIT_ID", node.WORKORDER_SPLIT_ID.Trim(), dbType: DbType.String);
                parameters.Add("@WORKORDER_SUB_ID", node.WORKORDER_SUB_ID.Trim(), dbType: DbType.String);
                parameters.Add("@OPERATION_SEQ_NO", node.OPERATION_SEQ_NO, dbType: DbType.Int16);
                parameters.Add("@PIECE_NO", node.PIECE_NO, dbType: DbType.Int16);
                var list = oSqlConnection.Query<TorsatraGenericNode>(Sql_Step_5_GetMaterialIssues, parameters).ToList();

                foreach (var tempNode in list)
                {
                    tempNode.NodeType = AssignNodeTypeBasedOnTrxType(tempNode);
                    tempNode.Text = tempNode.TRX_TYPE_STRING;
                    tempNode.Level = node.Level;
                    tempNode.Key = LastNodeIdAdded;
                    LastNodeIdAdded++;

                    if (useGraphModel) AddInfoRequiredForGoXam(node, tempNode);

                    if (populateChilden) node.Children.Add(tempNode);

                    Step_0_BuildDiagramMainController(tempNode, useGraphModel, populateChilden);
                }
            }
        }
        catch (Exception ex)
        {
            throw new ApplicationException("Error in Step_5_GetMaterialIssues\r\n" + ex.Message);
        }
    }

    /// <summary>
    /// Adds the incoming transactions that supplied node's outgoing transaction, using
    /// node.TRANSACTION_ID as the outgoing id. Each is typed from its label, so a 'Receipt from WO'
    /// row continues into that work order's header.
    /// </summary>
    void Step_6_GetSourceInTrxForOutTrxBasedOnFiFo(TorsatraGenericNode node, bool useGraphModel, bool populateChilden)
    {
        try
        {
            using (var oSqlConnection = new SqlConnection(ConnectionStringSysadmSql))
            {
                var parameters = new DynamicParameters();
                parameters.Add("@OUT_TRANS_ID", node.TRANSACTION_ID, dbType: DbType.Int64);

                var list = oSqlConnection.Query<TorsatraGenericNode>(Sql_Step_6_GetSourceInTrxForOutTrxBasedOnFiFo, parameters)
                    .ToList();

                foreach (var tempNode in list)
                {
                    tempNode.NodeType = AssignNodeTypeBasedOnTrxType(tempNode);
                    tempNode.Text = tempNode.TRX_TYPE_STRING;
                    tempNode.Level = node.Level;
                    // The key is the transaction id, or 0 when that is null, rather than a counter
                    // value, so the same transaction reached along two paths gets the same key.
                    // The counter still advances.
                    tempNode.Key = tempNode.TRANSACTION_ID ?? 0;
                    LastNodeIdAdded++;

                    if (useGraphModel) AddInfoRequiredForGoXam(node, tempNode);

                    if (populateChilden) node.Children.Add(tempNode);

                    Step_0_BuildDiagramMainController(tempNode, useGraphModel, populateChilden);
                }
            }
        }
        catch (Exception ex)
        {
            throw new ApplicationException("Error in Step_6_GetSourceForOutTrxBasedOnFiFo\r\n" + ex.Message);
        }
    }

    /// <summary>
    /// Lists a part's incoming transactions for the FIFO tree. There is no try/catch here, so
    /// errors are wrapped by FifoBuilder instead. An empty PART_ID yields no children.
    /// </summary>
    void Step_6a_GetAllInTrxForPart(TorsatraGenericNode node, bool useGraphModel, bool populateChilden)
    {
        if (node.PART_ID.Equals(string.Empty))
            return;
        using (var oSqlConnection = new SqlConnection(ConnectionStringSysadmSql))
        {
            var parameters = new DynamicParameters();
            parameters.Add("@PART_ID", node.PART_ID.Trim(), dbType: DbType.String);

            var list = oSqlConnection.Query<TorsatraGenericNode>(Sql_Step_6a_GetAllInTrxForPart, parameters).ToList();

            foreach (var tempNode in list)
            {
                tempNode.NodeType = AssignNodeTypeBasedOnTrxType(tempNode);
                tempNode.Category = "Transaction";
                tempNode.Text = tempNode.TRX_TYPE_STRING;
                tempNode.Level = node.Level;
                tempNode.Key = tempNode.TRANSACTION_ID ?? 0;
                // Every row becomes InTransaction whatever its label, which routes it to step 7b
                // in FifoBuilder. The label is kept as Text.
                tempNode.NodeType = NodeType.InTransaction;

                LastNodeIdAdded++;

                if (useGraphModel) AddInfoRequiredForGoXam(node, tempNode);

                if (populateChilden) node.Children.Add(tempNode);

                Step_0_BuildDiagramMainController(tempNode, useGraphModel, populateChilden);
            }
        }
    }

    /// <summary>
    /// Adds the outgoing transactions that drew on one incoming transaction. It tracks in
    /// node.DaysInInventory the longest gap between the receipt and any consumption first seen
    /// here. Outgoing transactions met before are linked, not added again.
    /// </summary>
    void Step_7b_GetOutTrxForInTrxBasedOnFiFo(TorsatraGenericNode node, bool useGraphModel, bool populateChilden)
    {
        //Lets find the inventory trans for this in/piece
        if (node.IN_TRANS_ID == null) return;
        try
        {
            using (var oSqlConnection = new SqlConnection(ConnectionStringSysadmSql))
            {
                var parameters = new DynamicParameters();
                parameters.Add("@IN_TRANS_ID", node.IN_TRANS_ID, dbType: DbType.Int64);

                var list = oSqlConnection
                    .Query<TorsatraGenericNode>(Sql_Step_7_GetOutTrxForInTrxBasedOnFiFo, parameters).ToList();

                foreach (var tempNode in list)
                {
                    tempNode.NodeType = NodeType.OutTransaction;
                    tempNode.Category = "Transaction";
                    tempNode.Text = tempNode.TRX_TYPE_STRING;
                    tempNode.Level = node.Level;
                    tempNode.Key = tempNode.TRANSACTION_ID ?? 0;

                    // One outgoing transaction can draw from several receipts, so it is returned
                    // once per receipt. If it draws from receipts 100 and 120, expanding 100 adds
                    // its node, and expanding 120 later only links to it.
                    if (tempNode.OUT_TRANS_ID != null && DictionaryOutTransactions.TryGetValue(
                            tempNode.OUT_TRANS_ID,
                            out var value))
                    {
                        // Neither branch adds a second node or recurses. With the graph model the
                        // existing key is added to the incoming node's links; otherwise it goes
                        // into ToKeys directly.
                        if (useGraphModel) LocalGraphModel.AddToNodeKey(node, value);
                        else node.ToKeys.Add(tempNode.Key);
                    }
                    else
                    {
                        if (tempNode.OUT_TRANS_ID != null)
                            DictionaryOutTransactions.Add(tempNode.OUT_TRANS_ID, tempNode.Key);

                        // Each missing date is replaced by DateTime.Now. A receipt consumed 12.5
                        // days after its own date gives 12.5. The largest value seen is kept, so
                        // outs at 10 and 30 days leave 30.
                        var difInDays = (tempNode.TRANSACTION_DATE ?? DateTime.Now).Subtract(node.TRANSACTION_DATE ?? DateTime.Now)
                            .TotalDays;
                        if (node.DaysInInventory < difInDays)
                            node.DaysInInventory = difInDays;

                        if (useGraphModel) AddInfoRequiredForGoXam(node, tempNode);

                        if (populateChilden) node.Children.Add(tempNode);

                        // The counter advances even though the key came from the transaction id.
                        LastNodeIdAdded++;

                        // In FifoBuilder OutTransaction has no case, so the branch ends here. In
                        // the other two transaction builders it continues to step 6.
                        Step_0_BuildDiagramMainController(tempNode, useGraphModel, populateChilden);
                    }
                }
            }
        }
        catch (Exception ex)
        {
            throw new ApplicationException("Error in Step_7b_GetOutTrxForInTrxBasedOnFiFo\r\n" + ex.Message);
        }
    }

    /// <summary>
    /// Chooses a NodeType by exact, case-sensitive match on the label. Any other label, such as
    /// 'Transfer', 'Shipment', 'Receipt', 'Return', 'Consign-In' or a null label, gives Undefined.
    /// Undefined ends expansion in WhereUsedBuilder and WOTreeWithTransactionsBuilder.
    /// </summary>
    NodeType AssignNodeTypeBasedOnTrxType(TorsatraGenericNode node)
    {
        try
        {
            return node.TRX_TYPE_STRING switch
            {
                "Issue" => NodeType.IssueToWorkOrder,
                "Issue-Return" => NodeType.IssueReturnFromWorkOrder,
                "Shipment-Return" => NodeType.ShipReturnFromCustomerOrder,
                "Receipt from PO" => NodeType.ReceivedFromPO,
                "Receipt from WO" => NodeType.ReceivedFromWorkOrder,
                "Receipt-Return from WO" => NodeType.ReceiveReturnFromWorkOrder,
                "Receipt-Return from PO" => NodeType.ReceiveReturnFromPO,
                "Adjust-In" => NodeType.AdjustIn,
                "Adjust-Out" => NodeType.AdjustOut,
                _ => NodeType.Undefined
            };
        }
        catch (Exception ex)
        {
            throw new ApplicationException("Error in Assign NodeType\r\n" + ex.Message);
        }
    }

    /// <summary>
    /// Records the link on both nodes by key, then adds only the child to LocalGraphModel. The node
    /// a build starts from is never added by this class.
    /// </summary>
    void AddInfoRequiredForGoXam(TorsatraGenericNode parentNode, TorsatraGenericNode childNode)
    {
        try
        {
            var tempParentNode = parentNode;
            var tempChildNode = childNode;
            tempParentNode.ToKeys.Add(tempChildNode.Key);
            tempChildNode.FromKeys.Add(tempParentNode.Key);

            LocalGraphModel.AddNode(tempChildNode);
        }
        catch (Exception ex)
        {
            throw new ApplicationException("Error in AddInfoRequiredForGoXam\r\n" + ex.Message);
        }
    }

    /// <summary>
    /// Copies part attributes and stock quantities from the first row of the part query onto node.
    /// A null PART_ID or a query with no rows leaves node unchanged.
    /// </summary>
    private void CompletePartInfo(TorsatraGenericNode node)
    {
        try
        {
            if (node.PART_ID == null) return;

            using (var oSqlConnection = new SqlConnection(ConnectionStringSysadmSql))
            {
                var parameters = new DynamicParameters();
                parameters.Add("@PART_ID", node.PART_ID.Trim(), dbType: DbType.String);
                parameters.Add("@SITE_ID", SiteId.Trim(), dbType: DbType.String);

                var sqlstatement = String.Empty;

                // A DbVersion of 711 uses the company-level query; 712 or above uses the
                // site-level query.
                if (oVisualInfoAllApps.DbVersion < 712) 
                    sqlstatement = Sql_Step_100_CompletePartInfo700;
                else 
                    sqlstatement = Sql_Step_100_CompletePartInfo712;

                var list = oSqlConnection.Query<TorsatraGenericNode>(sqlstatement, parameters).ToList();

                if (list.Count == 0) return;

                // Only the first row is used.
                node.FABRICATED = list[0].FABRICATED;
                node.PURCHASED = list[0].PURCHASED;
                node.CONSUMABLE = list[0].CONSUMABLE;
                node.PART_DESC = list[0].PART_DESC;
                node.ENGINEERING_MSTR = list[0].ENGINEERING_MSTR;
                node.STOCK_UM = list[0].STOCK_UM;
                node.PRODUCT_CODE = list[0].PRODUCT_CODE;
                node.COMMODITY_CODE = list[0].COMMODITY_CODE;
                node.QTY_ON_HAND = list[0].QTY_ON_HAND;
                node.QTY_AVAILABLE_ISS = list[0].QTY_AVAILABLE_ISS;
                node.QTY_AVAILABLE_MRP = list[0].QTY_AVAILABLE_MRP;
                node.QTY_ON_ORDER = list[0].QTY_ON_ORDER;
                node.QTY_IN_DEMAND = list[0].QTY_IN_DEMAND;
                node.QTY_COMMITTED = list[0].QTY_COMMITTED;
            }
        }
        catch (Exception ex)
        {
            throw new ApplicationException("Error in CompletePartInfo\r\n" + ex.Message);
        }
    }

    /// <summary>
    /// The key order is type, base, lot, sub, split, with sub before split, and
    /// IsWoOrMasterAlreadyExploded builds its keys in the same order; the two must change together.
    /// Type W, base 100, lot 1, sub 0, split 0 gives "W~100~1~0~0".
    /// </summary>
    void AddWoOrMasterToReferenceDictionaryToAvoidCycles(TorsatraGenericNode node)
    {
        try
        {
            WoOrMastersAlreadyExploded.Add(
                $"{node.WORKORDER_TYPE}~{node.WORKORDER_BASE_ID}~{node.WORKORDER_LOT_ID}~{node.WORKORDER_SUB_ID}~{node.WORKORDER_SPLIT_ID}",
                node.Key);
        }
        catch (Exception ex)
        {
            throw new ApplicationException("Error in AddWoOrMasterToReferenceDictionaryToAvoidCycles\r\n" + ex.Message);
        }
    }

    /// <summary>
    /// Returns the key stored for the node's identity, or -1. The forced branch builds
    /// "M~PART~ENGMSTR~0~0", which equals what registration produces for a master header whose
    /// split and sub are both "0". Matching is exact and case-sensitive, so any difference in
    /// spacing or case between the node's fields and the header row's fields is a miss.
    /// </summary>
    int IsWoOrMasterAlreadyExploded(TorsatraGenericNode node, bool forceLogicToLookForEngMasters)
    {
        try
        {
            string searchKey;
            if (forceLogicToLookForEngMasters)
            {
                searchKey = $"M~{node.PART_ID}~{node.ENGINEERING_MSTR}~0~0";
            }
            else
            {
                searchKey =
                    $"{node.WORKORDER_TYPE}~{node.WORKORDER_BASE_ID}~{node.WORKORDER_LOT_ID}~{node.WORKORDER_SUB_ID}~{node.WORKORDER_SPLIT_ID}";
            }

            return WoOrMastersAlreadyExploded.TryGetValue(searchKey, out var index) ? index : -1;
        }
        catch (Exception ex)
        {
            throw new ApplicationException("Error in IsWoOrMasterAlreadyExploded\r\n" + ex.Message);
        }
    }

    /// <summary>
    /// Walks Children recursively and sets each node's background from its NodeType through
    /// StylingHelper. The node passed in is not colored itself, and a tree built with
    /// populateChildren false has no Children, so nothing gets colored.
    /// </summary>
    public void Step_800_ApplyColorsToAllDiagram(TorsatraGenericNode rootNode, TorsatraNodeStyles torsatraNodeStyles)
    {
        foreach (var node in rootNode.Children)
        {
            node.BackgroundColor = StylingHelper.AssignBackgroundToNode(node.NodeType, torsatraNodeStyles);
            Step_800_ApplyColorsToAllDiagram(node, torsatraNodeStyles);
        }
    }
}
