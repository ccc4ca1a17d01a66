/*
 * Supplies ready-made SQL Server scripts as TorsatraSqlView entries, each with a display name, a
 * user-facing explanation and query text. Three scripts drop and recreate a view, one drops and
 * recreates a stored procedure, and all of them use GO lines to split batches. The entries are
 * readonly instance fields set by field initializers, so they exist before any constructor body
 * runs and each collection gets its own objects. The list stays empty unless the bool constructor
 * receives true, which then appends four entries in a fixed order.
 */
namespace QuaveTra.Data;

using System;
using System.Collections.Generic;
using System.Xml.Serialization;

/// <summary>
/// This is a List of TorsatraSqlView classes that contains queries that are frequently required by customers
/// The ones below are part of the list already
/// </summary>
public class TorsatraStandardViewsCollection : List<TorsatraSqlView>
{
    readonly TorsatraSqlView view_00 = new TorsatraSqlView
    {
        Name = "",
        Explanation = "",
        Query = ""
    };

    /// <summary>
    /// The script drops the view, if it exists, before creating it, so the first run also
    /// succeeds where the view is not there yet. The script uses GO separators, so it must
    /// run through a batch-aware runner, not as a single command. The window is fixed at three
    /// months back from GETDATE(); to change the range, edit the DATEADD in the WHERE clause. A
    /// null promise date is treated as today, so a line with no promise shipped 2 days ago counts
    /// as -2, which is Early.
    /// </summary>
    readonly TorsatraSqlView view_01 = new TorsatraSqlView
    {
        Name = "Delivery Dates Over Last X Months",
        Explanation = "Used to visualize customer orders delivery performance. The Dates range can be modified.",
        Query = @"

/****** Object:  View [dbo].[TorsatraStd_DeliveryDatesOverLastXMonths]    Script Date: 9/15/2020 12:20:32 PM ******/

DROP VIEW IF EXISTS [dbo].[TorsatraStd_DeliveryDatesOverLastXMonths];
GO

/****** Object:  View [dbo].[TorsatraStd_DeliveryDatesOverLastXMonths]    Script Date: 9/15/2020 12:20:32 PM ******/

SET ANSI_NULLS ON;
GO
SET QUOTED_IDENTIFIER ON;
GO
CREATE VIEW [dbo].[TorsatraStd_DeliveryDatesOverLastXMonths]
AS
     WITH cte
          AS (SELECT SHIPPER.SHIPPED_DATE,
                     CUSTOMER_ORDER.CUSTOMER_ID,
                     CUSTOMER.NAME AS CUSTOMER_NAME,
                     CUSTOMER_ORDER.ID AS CUST_ORDER_ID,
                     CUSTOMER_ORDER.PROMISE_DATE,
                     CUST_ORDER_LINE.LINE_NO AS CO_LINE_NO,
                     CUST_ORDER_LINE.PART_ID,
                     PART.DESCRIPTION AS PART_DESC,
                     DATEDIFF(DAY, ISNULL(CUSTOMER_ORDER.PROMISE_DATE, GETDATE()), SHIPPER.SHIPPED_DATE) AS DaysLate
              FROM CUSTOMER
                   INNER JOIN CUSTOMER_ORDER
                   INNER JOIN CUST_ORDER_LINE ON CUSTOMER_ORDER.ID = CUST_ORDER_LINE.CUST_ORDER_ID ON CUSTOMER.ID = CUSTOMER_ORDER.CUSTOMER_ID
                   INNER JOIN SHIPPER_LINE ON CUST_ORDER_LINE.CUST_ORDER_ID = SHIPPER_LINE.CUST_ORDER_ID
                                              AND CUST_ORDER_LINE.LINE_NO = SHIPPER_LINE.CUST_ORDER_LINE_NO
                   INNER JOIN SHIPPER ON SHIPPER_LINE.PACKLIST_ID = SHIPPER.PACKLIST_ID
                   INNER JOIN PART ON CUST_ORDER_LINE.PART_ID = PART.ID
                   LEFT OUTER JOIN ACCOUNT ON SHIPPER_LINE.GL_REVENUE_ACCT_ID = ACCOUNT.ID
                   LEFT OUTER JOIN
              (
                  SELECT DEMAND_BASE_ID,
                         DEMAND_SEQ_NO,
                         MIN(SUPPLY_BASE_ID) AS SUPPLY_BASE_ID,
                         MIN(SUPPLY_LOT_ID) AS SUPPLY_LOT_ID,
                         MIN(SUPPLY_SPLIT_ID) AS SUPPLY_SPLIT_ID
                  FROM DEMAND_SUPPLY_LINK
                  WHERE(DEMAND_TYPE = 'CO')
                       AND (SUPPLY_TYPE = 'WO')
                       AND (SUPPLY_SUB_ID = '0')
                  GROUP BY DEMAND_BASE_ID,
                           DEMAND_SEQ_NO
              ) AS DSL ON CUST_ORDER_LINE.CUST_ORDER_ID = DSL.DEMAND_BASE_ID
                          AND CUST_ORDER_LINE.LINE_NO = DSL.DEMAND_SEQ_NO
              WHERE(SHIPPER.SHIPPED_DATE >= DATEADD(MONTH, -3, GETDATE())))

          -- Second part of the query
          SELECT TOP 100 PERCENT DaysLate,
                                 CASE
                                     WHEN DaysLate <= 0
                                     THEN 'OnTime'
                                     ELSE 'Late'
                                 END AS DeliveryStatus,
                                 CASE
                                     WHEN DaysLate < -5
                                     THEN 'More than 5d early'
                                     WHEN DaysLate BETWEEN-5 AND-1
                                     THEN 'Early'
                                     WHEN DaysLate = 0
                                     THEN 'OnTime'
                                     WHEN DaysLate = 1
                                     THEN '1d Late'
                                     WHEN DaysLate = 2
                                     THEN '2d Late'
                                     WHEN DaysLate = 3
                                     THEN '3d Late'
                                     WHEN DaysLate = 4
                                     THEN '4d Late'
                                     ELSE 'More than 5d Late'
                                 END AS DaysLateByCategory,
                                 CASE
                                     WHEN DaysLate < -5
                                     THEN 1
                                     WHEN DaysLate BETWEEN-5 AND-1
                                     THEN 2
                                     WHEN DaysLate = 0
                                     THEN 3
                                     WHEN DaysLate = 1
                                     THEN 4
                                     WHEN DaysLate = 2
                                     THEN 5
                                     WHEN DaysLate = 3
                                     THEN 6
                                     WHEN DaysLate = 4
                                     THEN 7
                                     ELSE 8
                                 END AS DaysLateByCategorySorting,
                                 COUNT(CUSTOMER_ID) AS TotalCoLines
          FROM cte
          GROUP BY DaysLate
          ORDER BY DaysLateByCategorySorting;
GO
"
    };

    /// <summary>
    /// Sums, per shop resource, the hours still left on each operation. Setup hours count only
    /// while SETUP_COMPLETED is 'N', and each remainder is clamped at zero. For an operation with
    /// setup 2 and actual setup 0.5 not yet completed, and run 5 against actual run 6, the total is
    /// 1.5 + 0 = 1.5. A NULL in any hours column makes its comparison unknown, so that part falls
    /// to ELSE 0. A missing description leaves the label as the ID and a trailing dash. Operations
    /// with no matching SHOP_RESOURCE row drop out through the inner join.
    /// </summary>
    readonly TorsatraSqlView view_02 = new TorsatraSqlView
    {
        Name = "Remaining Hours by Shop Resource",
        Explanation = "Remaining Hours by Shop Resource (Includes Setup + Run)",
        Query = @"
DROP VIEW IF EXISTS TorsatraStd_RemainingHoursByShopResource;
GO
CREATE VIEW TorsatraStd_RemainingHoursByShopResource
AS

     --Remaining Hours by Shop Resource

     SELECT SHOP_RESOURCE.ID + '-' + ISNULL(SHOP_RESOURCE.DESCRIPTION, N'') AS SHOP_RESOURCE,
            SUM(CASE
                    WHEN SETUP_COMPLETED = 'N'
                         AND (SETUP_HRS - ACT_SETUP_HRS) > 0
                    THEN(SETUP_HRS - ACT_SETUP_HRS)
                    ELSE 0
                END + CASE
                          WHEN RUN_HRS - ACT_RUN_HRS > 0
                          THEN RUN_HRS - ACT_RUN_HRS
                          ELSE 0
                      END) AS REMAINING_HRS
     FROM OPERATION
          INNER JOIN SHOP_RESOURCE ON OPERATION.RESOURCE_ID = SHOP_RESOURCE.ID
     GROUP BY SHOP_RESOURCE.ID + '-' + ISNULL(SHOP_RESOURCE.DESCRIPTION, N'');

"
    };

    /// <summary>
    /// Totals the unreceived amount of purchase orders per vendor and currency, so amounts in
    /// different currencies are never summed into one figure. Orders with status 'X' or 'C' are
    /// left out, and so are orders whose status is NULL, because both &lt;&gt; tests are then
    /// unknown. Each order's remainder is clamped at zero: one ordered at 1000 with 1200 received
    /// adds 0, not -200. A vendor with no name is shown as its ID followed by ' - '.
    /// </summary>
    readonly TorsatraSqlView view_03 = new TorsatraSqlView
    {
        Name = "Open PO by Vendor",
        Explanation = "Open (F, R, H) PO by Vendor by Currency",
        Query = @"
DROP VIEW IF EXISTS TorsatraStd_OpenPoByVendor;
GO
CREATE VIEW TorsatraStd_OpenPoByVendor
AS
     SELECT VENDOR.ID + ' - ' + ISNULL(VENDOR.NAME, '') AS Vendor,
            PURCHASE_ORDER.CURRENCY_ID,
            SUM(CASE
                    WHEN(PURCHASE_ORDER.TOTAL_AMT_ORDERED - PURCHASE_ORDER.TOTAL_AMT_RECVD) > 0
                    THEN PURCHASE_ORDER.TOTAL_AMT_ORDERED - PURCHASE_ORDER.TOTAL_AMT_RECVD
                    ELSE 0
                END) AS AmountRemaining
     FROM PURCHASE_ORDER
          INNER JOIN VENDOR ON PURCHASE_ORDER.VENDOR_ID = VENDOR.ID
     WHERE(PURCHASE_ORDER.STATUS <> 'X')
          AND (PURCHASE_ORDER.STATUS <> 'C')
     GROUP BY VENDOR.ID + ' - ' + ISNULL(VENDOR.NAME, ''),
              PURCHASE_ORDER.CURRENCY_ID;

"
    };



    /// <summary>
    /// This script builds a stored procedure rather than a view, so callers must execute it with
    /// its three arguments. A recursive CTE yields one row per day from the start date through the
    /// horizon end, both cut to whole dates counted from today; MAXRECURSION 0 lifts the server's
    /// default cap of 100 recursion levels, which ranges longer than about 100 days would exceed.
    /// Month length is the gap between the month's first day and the next month's first day, so a
    /// day in a 30-day month with target 9000 gets a DailyTarget of 300. Days without shipments
    /// still appear through the left join, with NULL shipment columns.
    /// </summary>
    readonly TorsatraSqlView view_04 = new TorsatraSqlView
    {
        Name = "Shipments by Date",
        Explanation = "This is a Stored Procedure that requires 3 parameters (months back, months forward and monthly target amount.",
        Query = @"

DROP PROCEDURE IF EXISTS TorsatraStd_ProcShipmentByDate;
GO
CREATE PROCEDURE [dbo].[TorsatraStd_ProcShipmentByDate]
(@NumberOfMonthsGoingBack     INT,
 @NumberOfMonthsGoingFordward INT,
 @MonthlyTargetAmount         DECIMAL(10, 2)
)
AS
     DECLARE @StartDate DATETIME, @HorizonEndDate DATETIME, @NumberOfDaysInMonth INT;
     SET @StartDate = CONVERT(DATE, DATEADD(MONTH, -@NumberOfMonthsGoingBack, GETDATE()));
     SET @HorizonEndDate = CONVERT(DATE, DATEADD(MONTH, @NumberOfMonthsGoingFordward, GETDATE()));

     --SET @StartDate = '1/1/2018'
     -- SET @HorizonEndDate = '3/1/2018'
     --SET @MonthlyTargetAmount= 10000000

     -- This will produce all the dates
     -- @Horizon is the period for which dates will be generated, day by day
     WITH calendardates
          AS (SELECT @StartDate AS oDate
              UNION ALL
              SELECT DATEADD(DAY, 1, oDate) AS X
              FROM calendardates AS calendardates_1
              WHERE(DATEADD(DAY, 1, oDate) <= @HorizonEndDate))
          SELECT C.oDate AS SHIPPED_DATE,
                 @MonthlyTargetAmount AS MonthlyTarget,
                 DATEDIFF(day, DATEADD(day, 1 - DAY(C.oDate), C.oDate), DATEADD(month, 1, DATEADD(day, 1 - DAY(C.oDate), C.oDate))) AS NumberOfDaysInMonth,
                 DAY(C.oDate) AS DayWithinMonth,
                 Z.PRODUCT_CODE,
                 @MonthlyTargetAmount / DATEDIFF(day, DATEADD(day, 1 - DAY(C.oDate), C.oDate), DATEADD(month, 1, DATEADD(day, 1 - DAY(C.oDate), C.oDate))) AS DailyTarget,
                 Z.SysCurShippedAmount,
                 Z.TotOrders
          FROM calendardates AS C
               LEFT OUTER JOIN
          (
              SELECT SHIPPER.SHIPPED_DATE,
                     CUST_ORDER_LINE.PRODUCT_CODE,
                     ISNULL(SUM(CASE
                                    WHEN SHIPPER.STATUS = 'A'
                                    THEN((SHIPPER_LINE.SHIPPED_QTY * SHIPPER_LINE.UNIT_PRICE * CUSTOMER_ORDER.SELL_RATE) * (100 - CUST_ORDER_LINE.TRADE_DISC_PERCENT) / 100)
                                    ELSE 0
                                END), 0) AS SysCurShippedAmount,
                     COUNT(DISTINCT CUSTOMER_ORDER.ID) AS TotOrders
              FROM CUSTOMER_ORDER
                   INNER JOIN CUST_ORDER_LINE ON CUSTOMER_ORDER.ID = CUST_ORDER_LINE.CUST_ORDER_ID
                   INNER JOIN SHIPPER_LINE ON CUST_ORDER_LINE.LINE_NO = SHIPPER_LINE.CUST_ORDER_LINE_NO
                                              AND CUST_ORDER_LINE.CUST_ORDER_ID = SHIPPER_LINE.CUST_ORDER_ID
                   INNER JOIN SHIPPER ON SHIPPER_LINE.PACKLIST_ID = SHIPPER.PACKLIST_ID
              GROUP BY CUST_ORDER_LINE.PRODUCT_CODE,
                       SHIPPER.SHIPPED_DATE
          ) AS Z ON C.oDate = Z.SHIPPED_DATE

               --This is very important for long dates range
               OPTION(MAXRECURSION 0);

"
    };







    /// <summary>
    /// A call with no arguments binds to this overload rather than to the bool one with its
    /// default, so it always yields an empty list.
    /// </summary>
    public TorsatraStandardViewsCollection()
    {

    }

    /// <summary>
    /// Only an explicit true fills the list; false leaves it empty, as the parameterless overload
    /// does.
    /// </summary>
    public TorsatraStandardViewsCollection(bool populateDefaultViews = false)
    {
        if (populateDefaultViews == true)
        {
            // The order of these Add calls fixes the list order, so the delivery-dates view sits
            // at index 0 and the shipments procedure at index 3.
            this.Add(view_01);
            this.Add(view_02);
            this.Add(view_03);
            // The procedure added here counts shipped value only for shipper rows with STATUS 'A',
            // as quantity times unit price times the order's SELL_RATE less the line discount: 10
            // units at 5 with rate 1 and 20 percent off gives 50 × 80 / 100 = 40. A day with
            // several product codes returns one row per code, each carrying the same daily target.
            this.Add(view_04);
        }

    }
}
