''' <summary>
''' Holds, as shared strings, the SQL that reads and writes physical inventory count tags. Each
''' string is the text of an XML literal's CDATA section, so it is sent exactly as written. The read
''' queries return the active count, a filtered list of that count's tags with quantities and costs,
''' the warehouses used by a count, and the parts with a traceable flag. The create scripts drop and
''' rebuild a tag procedure and a sub-tag procedure that it executes for traceable parts. They
''' contain GO batch separators, which the server does not accept, so each script has to run as
''' separate batches.
''' </summary>
Public Class PhysicalCountQueries

    ''' <summary>
    ''' Grab the Global Setting for the Current Physical Count Id
    ''' </summary>
    Public Shared oQuery_PHYSICAL_COUNT As String = _
    <s><![CDATA[
SELECT        ID, ID + ISNULL(' - ' + DESCRIPTION, '') AS DESCRIPTION, START_DATE, STARTING_TAG_NO, EXTRA_TAGS_BLANK, TAGS_PER_GROUP, STATUS,
                         LOCK_INVENTORY, ADJ_GL_ACCT_ID
FROM            PHYSICAL_COUNT
WHERE        (STATUS = 'A')
         ]]></s>.Value

    ''' <summary>
    ''' Provides the information to be displayed in the Specific Part Ids grid view.
    ''' </summary>
    Public Shared oQuery_PHYS_COUNT_TAG_700 As String = _
    <s><![CDATA[
    --declare @oPHYS_COUNT_ID varchar (50)
--declare @oWAREHOUSE_ID varchar (50)
--declare @oLOCATION_ID varchar (50)
--declare @oPART_ID varchar (50)

SELECT        PHYS_COUNT_TAG.ROWID, PHYS_COUNT_TAG.PHYS_COUNT_ID, PHYS_COUNT_TAG.TAG_NO, PHYS_COUNT_TAG.GROUP_NO, ISNULL(PHYS_COUNT_TAG.PART_ID, '') AS PART_ID, PART.STOCK_UM, 
                         CASE WHEN PART.STATUS = 'O' THEN 'Obsolete' ELSE '' END AS PartStatus, ISNULL(PHYS_COUNT_TAG.LOCATION_ID, '') AS LOCATION_ID, PHYS_COUNT_TAG.COUNT_QTY, PHYS_COUNT_TAG.COUNT_USER_ID, 
                         PHYS_COUNT_TAG.RECOUNT_QTY, PHYS_COUNT_TAG.RECOUNT_USER_ID, PHYS_COUNT_TAG.COUNT_DATE, PHYS_COUNT_TAG.STATUS, PHYS_COUNT_TAG.TRACE_ID, ISNULL(PHYS_COUNT_TAG.WAREHOUSE_ID, '') 
                         AS WAREHOUSE_ID, PHYS_COUNT_TAG.WBS_CODE, PHYS_COUNT_TAG.PROJ_REF_SEQ_NO, PHYS_COUNT_TAG.PROJ_REF_SUB_ID, PHYS_COUNT_TAG.DEPARTMENT_ID, ISNULL(PART.DESCRIPTION, '') 
                         AS DESCRIPTION, PART.UNIT_MATERIAL_COST + PART.UNIT_LABOR_COST + PART.UNIT_BURDEN_COST + PART.UNIT_SERVICE_COST AS TotUnitCost, PART.FIXED_COST, ISNULL(PART_LOCATION.QTY, 0) 
                         AS QTY_ON_HAND
FROM            PHYS_COUNT_TAG LEFT OUTER JOIN
                         PART_LOCATION ON PHYS_COUNT_TAG.PART_ID = PART_LOCATION.PART_ID AND PHYS_COUNT_TAG.LOCATION_ID = PART_LOCATION.LOCATION_ID AND 
                         PHYS_COUNT_TAG.WAREHOUSE_ID = PART_LOCATION.WAREHOUSE_ID LEFT OUTER JOIN
                         PART ON PHYS_COUNT_TAG.PART_ID = PART.ID
WHERE        (PHYS_COUNT_TAG.PHYS_COUNT_ID = @oPHYS_COUNT_ID) AND (ISNULL(PHYS_COUNT_TAG.LOCATION_ID, '') LIKE @oLOCATION_ID) AND (ISNULL(PHYS_COUNT_TAG.WAREHOUSE_ID, '') LIKE @oWAREHOUSE_ID) AND 
                         (ISNULL(PHYS_COUNT_TAG.PART_ID, '') LIKE @oPART_ID)
ORDER BY PHYS_COUNT_TAG.ROWID
         ]]></s>.Value


    Public Shared oQuery_PHYS_COUNT_TAG_712 As String = _
    <s><![CDATA[
--declare @oPHYS_COUNT_ID varchar (50)
--declare @oWAREHOUSE_ID varchar (50)
--declare @oLOCATION_ID varchar (50)
--declare @oPART_ID varchar (50)

SELECT        PHYS_COUNT_TAG.ROWID, PHYS_COUNT_TAG.PHYS_COUNT_ID, PHYS_COUNT_TAG.TAG_NO, PHYS_COUNT_TAG.GROUP_NO, ISNULL(PHYS_COUNT_TAG.PART_ID, N'') AS PART_ID, PART.STOCK_UM, 
                         CASE WHEN PART.STATUS = 'O' THEN 'Obsolete' ELSE '' END AS PartStatus, ISNULL(PHYS_COUNT_TAG.LOCATION_ID, N'') AS LOCATION_ID, PHYS_COUNT_TAG.COUNT_QTY, PHYS_COUNT_TAG.COUNT_USER_ID, 
                         PHYS_COUNT_TAG.RECOUNT_QTY, PHYS_COUNT_TAG.RECOUNT_USER_ID, PHYS_COUNT_TAG.COUNT_DATE, PHYS_COUNT_TAG.STATUS, PHYS_COUNT_TAG.TRACE_ID, ISNULL(PHYS_COUNT_TAG.WAREHOUSE_ID, N'') 
                         AS WAREHOUSE_ID, PHYS_COUNT_TAG.WBS_CODE, PHYS_COUNT_TAG.PROJ_REF_SEQ_NO, PHYS_COUNT_TAG.PROJ_REF_SUB_ID, PHYS_COUNT_TAG.DEPARTMENT_ID, ISNULL(PART.DESCRIPTION, N'') 
                         AS DESCRIPTION, ISNULL(PART_SITE.UNIT_MATERIAL_COST + PART_SITE.UNIT_LABOR_COST + PART_SITE.UNIT_BURDEN_COST + PART_SITE.UNIT_SERVICE_COST, 0) AS TotUnitCost, ISNULL(PART_SITE.FIXED_COST, 0) 
                         AS FIXED_COST, ISNULL(PART_LOCATION.QTY, 0) AS QTY_ON_HAND, PART.PRODUCT_CODE, PART.COMMODITY_CODE
FROM            PHYS_COUNT_TAG LEFT OUTER JOIN
                         WAREHOUSE ON PHYS_COUNT_TAG.WAREHOUSE_ID = WAREHOUSE.ID LEFT OUTER JOIN
                         PART_SITE ON WAREHOUSE.SITE_ID = PART_SITE.SITE_ID AND PHYS_COUNT_TAG.PART_ID = PART_SITE.PART_ID LEFT OUTER JOIN
                         PART_LOCATION ON PHYS_COUNT_TAG.PART_ID = PART_LOCATION.PART_ID AND PHYS_COUNT_TAG.LOCATION_ID = PART_LOCATION.LOCATION_ID AND 
                         PHYS_COUNT_TAG.WAREHOUSE_ID = PART_LOCATION.WAREHOUSE_ID LEFT OUTER JOIN
                         PART ON PHYS_COUNT_TAG.PART_ID = PART.ID
WHERE        (PHYS_COUNT_TAG.PHYS_COUNT_ID = @oPHYS_COUNT_ID) AND (ISNULL(PHYS_COUNT_TAG.LOCATION_ID, N'') LIKE @oLOCATION_ID) AND (ISNULL(PHYS_COUNT_TAG.WAREHOUSE_ID, N'') LIKE @oWAREHOUSE_ID) 
                         AND (ISNULL(PHYS_COUNT_TAG.PART_ID, N'') LIKE @oPART_ID)
ORDER BY PHYS_COUNT_TAG.ROWID
         ]]></s>.Value


    ''' <summary>
    ''' Fetches the contents of the whse combo box available for the current physical count id.
    ''' </summary>
    Public Shared oQuery_PHYS_COUNT_WHSE As String = _
    <s><![CDATA[
    SELECT        WAREHOUSE_ID
FROM            PHYS_COUNT_TAG
WHERE        (PHYS_COUNT_ID = @oPHYS_COUNT_ID)
GROUP BY WAREHOUSE_ID
ORDER BY WAREHOUSE_ID
         ]]></s>.Value


    ''' <summary>
    ''' Fetches the Part Ids that exist in the Part Master Table. It does not filter the quantity.
    ''' </summary>
    Public Shared oQuery_PART As String = _
    <s><![CDATA[
    SELECT        PART.ID, ISNULL(PART.DESCRIPTION, N'') AS DESCRIPTION, PART.STOCK_UM, ISNULL(PART.STATUS, N'') AS STATUS, CASE WHEN TR.PART_ID IS NOT NULL THEN 'Y' ELSE 'N' END AS IsTraceable
FROM            PART LEFT OUTER JOIN
                             (SELECT        PART_ID
                               FROM            TRACE_PROFILE
                               WHERE        (APPLY_TO_REC = 'Y') OR
                                                         (APPLY_TO_ISSUE = 'Y')) AS TR ON PART.ID = TR.PART_ID
ORDER BY PART.ID
         ]]></s>.Value

    ''' <summary>
    ''' Query to create the MAIN stored procedure.
    ''' </summary>
    Public Shared oQUERY_CREATE_SP_BELOW_654 As String = _
    <s><![CDATA[

/******Eliminate all the USE  ******/

/******Visual below 6.5.4  ******/
/****** Object:  StoredProcedure [dbo].[SP_TORSATRA_PHYSICAL_COUNT_TAGS]    Script Date: 10/26/2014 19:43:12 ******/
IF  EXISTS (SELECT * FROM sys.objects WHERE object_id = OBJECT_ID(N'[dbo].[SP_TORSATRA_PHYSICAL_COUNT_TAGS]') AND type in (N'P', N'PC'))
DROP PROCEDURE [dbo].[SP_TORSATRA_PHYSICAL_COUNT_TAGS]
GO

/****** Object:  StoredProcedure [dbo].[SP_TORSATRA_PHYSICAL_COUNT_TAGS]    Script Date: 11/04/2014 21:34:15 ******/
SET ANSI_NULLS ON
GO
SET QUOTED_IDENTIFIER ON
GO

CREATE proc [dbo].[SP_TORSATRA_PHYSICAL_COUNT_TAGS]
@oPHYS_COUNT_ID as varchar (15),
@oWAREHOUSE_ID as varchar (15),
@oLOCATION_ID as varchar (15),
@oPART_ID as varchar (30),
@oCOUNT_QTY as decimal (14,4),
@oCOUNT_DATE as datetime,
@oCOUNT_USER_ID as varchar (15),
@oCOUNT_OR_RECOUNT as varchar (1),
@oRESULT as varchar (100)OUTPUT

-- RETURN = 0 ==> failed
-- RETURN = -1 ==> succeeded
-- RETURN > 0 ==> Tag Number created
as

IF EXISTS (SELECT top 1 * FROM PHYS_COUNT_TAG
WHERE
		PHYS_COUNT_ID = @oPHYS_COUNT_ID AND
		WAREHOUSE_ID = @oWAREHOUSE_ID AND
		LOCATION_ID = @oLOCATION_ID AND
		PART_ID = @oPART_ID)

BEGIN

	DECLARE @oTARGET_TAG INT
	SET @oTARGET_TAG = (SELECT top 1 TAG_NO  FROM PHYS_COUNT_TAG
	WHERE
			PHYS_COUNT_ID = @oPHYS_COUNT_ID AND
			WAREHOUSE_ID = @oWAREHOUSE_ID AND
			LOCATION_ID = @oLOCATION_ID AND
			PART_ID = @oPART_ID)

	IF (@oCOUNT_OR_RECOUNT= 'C')
		BEGIN
			UPDATE PHYS_COUNT_TAG SET
			--COUNT_QTY = isnull(COUNT_QTY,0) + @oCOUNT_QTY,
			COUNT_QTY =  @oCOUNT_QTY,
			COUNT_USER_ID = @oCOUNT_USER_ID,
			COUNT_DATE = @oCOUNT_DATE

			WHERE
				PHYS_COUNT_ID = @oPHYS_COUNT_ID AND
				WAREHOUSE_ID = @oWAREHOUSE_ID AND
				LOCATION_ID = @oLOCATION_ID AND
				PART_ID = @oPART_ID
		END
	ELSE
		BEGIN
			UPDATE PHYS_COUNT_TAG SET
			--RECOUNT_QTY  = ISNULL (RECOUNT_QTY,0) + @oCOUNT_QTY,
			RECOUNT_QTY  =  @oCOUNT_QTY,
			RECOUNT_USER_ID = @oCOUNT_USER_ID,
			COUNT_DATE = @oCOUNT_DATE

			WHERE
				PHYS_COUNT_ID = @oPHYS_COUNT_ID AND
				WAREHOUSE_ID = @oWAREHOUSE_ID AND
				LOCATION_ID = @oLOCATION_ID AND
				PART_ID = @oPART_ID
		END

	SET @oRESULT= 'Existing tag (' + CAST(@oTARGET_TAG as varchar(10))  + ') successfully updated.'
	RETURN @oTARGET_TAG

END
ELSE

BEGIN
	-- VERIFY IF PHYSICAL COUNT EXIST
	IF NOT EXISTS (SELECT ID FROM PHYSICAL_COUNT WHERE (ID = @oPHYS_COUNT_ID AND STATUS = 'A'))
		BEGIN
			SET @oRESULT = 'Physical Count Id does not exist'
			RETURN -1
		END

	-- VERIFY IF PART EXIST
	IF NOT EXISTS (SELECT ID FROM PART WHERE ID = @oPART_ID)
		BEGIN
			SET @oRESULT = 'Part Id does not exist'
			RETURN -1
		END

	-- VERIFY IF PART IS OBSOLETE
	IF EXISTS (SELECT ID FROM PART WHERE ID = @oPART_ID AND STATUS ='O')
		BEGIN
			SET @oRESULT = 'Part Id is Obsolete'
			RETURN -1
		END

	-- VERIFY IF LOC AND WARHOUSE EXIST
	IF NOT EXISTS (SELECT ID, WAREHOUSE_ID FROM LOCATION  WHERE (ID = @oLOCATION_ID) AND (WAREHOUSE_ID = @oWAREHOUSE_ID))
		BEGIN
			SET @oRESULT = 'Warehouse/Location do not exist'
			RETURN -1
		END

	--EVERYTHING LOOKS GOOD. LET'S INSERT SOME TAG VALUES
	DECLARE @oNEXT_TAG_NO INT
	DECLARE @oNEXT_GROUP_NO INT
	SET XACT_ABORT ON
	BEGIN TRANSACTION
	SET @oNEXT_TAG_NO =(SELECT MAX(TAG_NO)+1 FROM  PHYS_COUNT_TAG WITH (UPDLOCK, HOLDLOCK) WHERE (PHYS_COUNT_ID = @oPHYS_COUNT_ID)GROUP BY PHYS_COUNT_ID)
	SET @oNEXT_GROUP_NO = (SELECT MAX(GROUP_NO)FROM PHYS_COUNT_TAG WHERE(PHYS_COUNT_ID = @oPHYS_COUNT_ID)GROUP BY PHYS_COUNT_ID)

	INSERT INTO [PHYS_COUNT_TAG]
           ([PHYS_COUNT_ID]
           ,[TAG_NO]
           ,[GROUP_NO]
           ,[PART_ID]
           ,[LOCATION_ID]
           ,[COUNT_QTY]
           ,[COUNT_USER_ID]
           ,[COUNT_DATE]
           ,[STATUS]
           ,[WAREHOUSE_ID]
           )
     VALUES
           (@oPHYS_COUNT_ID,
           @oNEXT_TAG_NO,
           @oNEXT_GROUP_NO,
           @oPART_ID,
           @oLOCATION_ID,
           @oCOUNT_QTY,
           @oCOUNT_USER_ID,
		   @oCOUNT_DATE,
           'A',
           @oWAREHOUSE_ID

          )
	COMMIT TRANSACTION
	SET XACT_ABORT OFF
	SET @oRESULT = 'A new Tag (' + CAST(@oNEXT_TAG_NO  AS VARCHAR)  + ') was successfully created.'
	RETURN @oNEXT_TAG_NO
END

 ]]></s>.Value

    ''' <summary>
    ''' Query to create the MAIN stored procedure for installations above or equal to 6.5.4
    ''' </summary>
    Public Shared oQUERY_CREATE_SP_654_and_up_STEP1 As String = _
    <s><![CDATA[

/****** Object:  StoredProcedure [dbo].[SP_TORSATRA_PHYSICAL_COUNT_TAGS]    Script Date: 05/20/2015 08:38:38 ******/
IF  EXISTS (SELECT * FROM sys.objects WHERE object_id = OBJECT_ID(N'[dbo].[SP_TORSATRA_PHYSICAL_COUNT_TAGS]') AND type in (N'P', N'PC'))
DROP PROCEDURE [dbo].[SP_TORSATRA_PHYSICAL_COUNT_TAGS]
GO

/****** Object:  StoredProcedure [dbo].[SP_TORSATRA_PHYSICAL_COUNT_TAGS]    Script Date: 05/20/2015 08:38:38 ******/
SET ANSI_NULLS ON
GO

SET QUOTED_IDENTIFIER ON
GO

CREATE proc [dbo].[SP_TORSATRA_PHYSICAL_COUNT_TAGS]
@oPHYS_COUNT_ID as varchar (15),
@oWAREHOUSE_ID as varchar (15),
@oLOCATION_ID as varchar (15),
@oPART_ID as varchar (30),
@oTRACE_ID as varchar (30), -- ADDED MAY 19 2015
@oCOUNT_QTY as decimal (14,4),
@oCOUNT_DATE as datetime,
@oCOUNT_USER_ID as varchar (15),
@oCOUNT_OR_RECOUNT as varchar (1),
@oRESULT as varchar (250)OUTPUT

-- RETURN <= 0 ==> failed
-- RETURN > 0  ==> succeeded, The number is the actual Tag Number created

AS

-- NOTE: If you enter multiple counts for the same Part Id within the same Warehouse/Location this app will update the first tag created with the new counts unless the part is traceable.
-- THERE IS A DIFFERENCE IF THE PART IS TRACEABLE, IN WHICH CASE PREVIOUS TAGS ARE VOIDED AND THE FIRST TAG ACCUMMULATE ALL THE QTY.
-- TRACES ARE KEPT AT THE SUBTAG LEVEL, ALL SUBTAGS REMAIN ASSOCIATED TO THE FIRTS TAG NO.

DECLARE @oNEW_TAG_REQUIRED AS BIT
SET @oNEW_TAG_REQUIRED = 0

DECLARE @IsTraceable as int
SET @IsTraceable = (SELECT     COUNT(PART_ID) AS TRACEABLE
	FROM         TRACE_PROFILE
	WHERE     (PART_ID = @oPART_ID) AND (APPLY_TO_ISSUE = 'Y') OR
	(PART_ID = @oPART_ID) AND (APPLY_TO_REC = 'Y'))

IF @IsTraceable>0
BEGIN
SET @oNEW_TAG_REQUIRED = 1
END

IF NOT EXISTS (SELECT top 1 * FROM PHYS_COUNT_TAG
WHERE
		PHYS_COUNT_ID = @oPHYS_COUNT_ID AND
		WAREHOUSE_ID = @oWAREHOUSE_ID AND
		LOCATION_ID = @oLOCATION_ID AND
		PART_ID = @oPART_ID)
BEGIN
SET @oNEW_TAG_REQUIRED = 1
END

IF @oNEW_TAG_REQUIRED = 0
BEGIN  -- A TAG ALREADY EXIST FOR THIS PART, WHSE/LOCATION AND PART IS NOT TRACEABLE
	DECLARE @oTARGET_TAG INT
	SET @oTARGET_TAG = (SELECT top 1 TAG_NO  FROM PHYS_COUNT_TAG
	WHERE
			PHYS_COUNT_ID = @oPHYS_COUNT_ID AND
			WAREHOUSE_ID = @oWAREHOUSE_ID AND
			LOCATION_ID = @oLOCATION_ID AND
			PART_ID = @oPART_ID)

	IF (@oCOUNT_OR_RECOUNT= 'C')
		BEGIN
			UPDATE PHYS_COUNT_TAG SET
			--COUNT_QTY = isnull(COUNT_QTY,0) + @oCOUNT_QTY,
			COUNT_QTY =  @oCOUNT_QTY,
			COUNT_USER_ID = @oCOUNT_USER_ID,
			COUNT_DATE = @oCOUNT_DATE

			WHERE
				PHYS_COUNT_ID = @oPHYS_COUNT_ID AND
				WAREHOUSE_ID = @oWAREHOUSE_ID AND
				LOCATION_ID = @oLOCATION_ID AND
				PART_ID = @oPART_ID
		END
	ELSE
		BEGIN
			UPDATE PHYS_COUNT_TAG SET
			--RECOUNT_QTY  = ISNULL (RECOUNT_QTY,0) + @oCOUNT_QTY,
			RECOUNT_QTY  =  @oCOUNT_QTY,
			RECOUNT_USER_ID = @oCOUNT_USER_ID,
			COUNT_DATE = @oCOUNT_DATE

			WHERE
				PHYS_COUNT_ID = @oPHYS_COUNT_ID AND
				WAREHOUSE_ID = @oWAREHOUSE_ID AND
				LOCATION_ID = @oLOCATION_ID AND
				PART_ID = @oPART_ID
	END

	SET @oRESULT= 'Existing tag (' + CAST(@oTARGET_TAG as varchar(10))  + ') successfully updated.'
	RETURN @oTARGET_TAG
END
ELSE --> NEED TO CREATE A NEW TAG BECAUSE EITHER THE PART IS TRACEABLE OR NO TAB EXIST FOR THIS PART/WHSE/LOC

BEGIN
	-- VERIFY IF PHYSICAL COUNT EXIST
	IF NOT EXISTS (SELECT ID FROM PHYSICAL_COUNT WHERE (ID = @oPHYS_COUNT_ID AND STATUS = 'A'))
		BEGIN
			SET @oRESULT = 'Physical Count Id does not exist'
			RETURN -1
		END

	-- VERIFY IF PART EXIST
	IF NOT EXISTS (SELECT ID FROM PART WHERE ID = @oPART_ID)
		BEGIN
			SET @oRESULT =  'Part Id ' + @oPART_ID + ' does not exist'
			RETURN -1
		END

	-- VERIFY IF PART IS OBSOLETE
	IF EXISTS (SELECT ID FROM PART WHERE ID = @oPART_ID AND STATUS ='O')
		BEGIN
			SET @oRESULT = 'Part Id ' + @oPART_ID + ' is Obsolete.'
			RETURN -1
		END

	-- VERIFY IF LOC AND WARHOUSE EXIST
	IF NOT EXISTS (SELECT ID, WAREHOUSE_ID FROM LOCATION  WHERE (ID = @oLOCATION_ID) AND (WAREHOUSE_ID = @oWAREHOUSE_ID))
		BEGIN
			SET @oRESULT = 'Warehouse/Location combination does not exist.'
			RETURN -1
		END

		IF NOT EXISTS (SELECT     PART_ID, LOCATION_ID, WAREHOUSE_ID FROM PART_LOCATION
            WHERE     (WAREHOUSE_ID = @oWAREHOUSE_ID) AND (LOCATION_ID = @oLOCATION_ID) AND (PART_ID = @oPART_ID))
		BEGIN
			SET @oRESULT = 'Part Id ' + @oPART_ID + ' is NOT assigned to Warehouse/Location combination.'
			RETURN -1
		END

	--EVERYTHING LOOKS GOOD. LET'S INSERT SOME TAG VALUES
	DECLARE @oNEXT_TAG_NO INT
	DECLARE @oNEXT_GROUP_NO INT
	SET XACT_ABORT ON
	BEGIN TRANSACTION
	SET @oNEXT_TAG_NO =(SELECT MAX(TAG_NO)+1 FROM  PHYS_COUNT_TAG WITH (UPDLOCK, HOLDLOCK) WHERE (PHYS_COUNT_ID = @oPHYS_COUNT_ID)GROUP BY PHYS_COUNT_ID)
	SET @oNEXT_GROUP_NO = (SELECT MAX(GROUP_NO)FROM PHYS_COUNT_TAG WHERE(PHYS_COUNT_ID = @oPHYS_COUNT_ID)GROUP BY PHYS_COUNT_ID)

	INSERT INTO [PHYS_COUNT_TAG]
           ([PHYS_COUNT_ID]
           ,[TAG_NO]
           ,[GROUP_NO]
           ,[PART_ID]
           ,[LOCATION_ID]
           ,[COUNT_QTY]
           ,[COUNT_USER_ID]
           ,[COUNT_DATE]
           ,[STATUS]
           ,[WAREHOUSE_ID]
           ,[STATUS_EFF_DATE])
     VALUES
           (@oPHYS_COUNT_ID,
           @oNEXT_TAG_NO,
           @oNEXT_GROUP_NO,
           @oPART_ID,
           @oLOCATION_ID,
           @oCOUNT_QTY,
           @oCOUNT_USER_ID,
		   @oCOUNT_DATE,
           'A',
           @oWAREHOUSE_ID,
           GETDATE()
          )
	COMMIT TRANSACTION
	SET XACT_ABORT OFF

END

IF @IsTraceable = 0 --This is closing step
	BEGIN
		SET @oRESULT = 'A new Tag (' + CAST(@oNEXT_TAG_NO  AS VARCHAR)  + ') was successfully created.'
		RETURN @oNEXT_TAG_NO
	END
ELSE
--LET'S DEAL WITH THE TRACES NOW....
--The creation of Subtags to the trace is handled by a secondary Stored Procedure
	BEGIN

		UPDATE    PHYS_COUNT_TAG
		SET              TRACE_ID=  @oTRACE_ID
		WHERE     (PHYS_COUNT_ID = @oPHYS_COUNT_ID) AND (TAG_NO = @oNEXT_TAG_NO)

		IF NOT EXISTS (SELECT PART_ID, ID FROM TRACE WHERE(PART_ID = @oPART_ID) AND (ID = @oTRACE_ID))
			BEGIN
				UPDATE    PHYS_COUNT_TAG
				SET              STATUS = 'X'
				WHERE     (PHYS_COUNT_ID = @oPHYS_COUNT_ID) AND (TAG_NO = @oNEXT_TAG_NO)

				SET @oRESULT = 'Trace Id: ' +  @oTRACE_ID + ' does not exist for Part Id: ' + @oPART_ID + '. Tag No: ' + CAST(@oNEXT_TAG_NO AS VARCHAR)  + ' was voided.'
				RETURN -1 --************thre is a little problem here.the code in visual studio does not show faiel
			END

		--The following will ensure sub tags are always linked to the first or Only main tag
		SET @oTARGET_TAG = (SELECT top 1 TAG_NO  FROM PHYS_COUNT_TAG
	    WHERE
			PHYS_COUNT_ID = @oPHYS_COUNT_ID AND
			WAREHOUSE_ID = @oWAREHOUSE_ID AND
			LOCATION_ID = @oLOCATION_ID AND
			PART_ID = @oPART_ID)

		DECLARE @SUB_TAG_RESULT_CODE int
		EXECUTE @SUB_TAG_RESULT_CODE = [dbo].[SP_TORSATRA_PHYS_TRACE_COUNT]
		@oPHYS_COUNT_ID
		,@oWAREHOUSE_ID
		,@oLOCATION_ID
		,@oTARGET_TAG
		,@oPART_ID
		,@oTRACE_ID
		,@oCOUNT_QTY
		,@oCOUNT_DATE
		,@oCOUNT_USER_ID
		,@oCOUNT_OR_RECOUNT

		IF (@SUB_TAG_RESULT_CODE = 1) --This is returned by the secondary SP_TORSATRA_PHYS_TRACE_COUNT
			BEGIN
				SET @oRESULT= 'Tag (' + CAST(@oTARGET_TAG as varchar(10))  + ') successfully added including subtags for trace.'
				RETURN @oTARGET_TAG
			END
		ELSE IF (@SUB_TAG_RESULT_CODE = 2)
			BEGIN
				SET @oRESULT= 'Warning: There is already a tag defined for this Part and Location.  To prevent duplicate traced tags, new sub-tags are automatically appended to an existing tag.' + 'Existing tag (' + CAST(@oTARGET_TAG as varchar(10))  + ' was voided'
				RETURN @oTARGET_TAG
			END
		ELSE --THIS SHOULD NEVER HAPPEN
			BEGIN
				SET @oRESULT= 'Existing tag (' + CAST(@oTARGET_TAG as varchar(10))  + ')had a problem with subtags for traces.'
				RETURN -1
			END
	END --END OF TRACEABLE PARTS BLOCK

GO

 ]]></s>.Value


    ''' <summary>
    ''' Creates the sub-tag procedure, which adds one trace row per call to a tag. The next
    ''' SUB_TAG_NO is MAX+1, or 1 when the tag has no rows, because MAX is then NULL. Any flag other
    ''' than 'C' is stored as a recount. Every sub-tag of the tag then gets the new number as
    ''' SUB_TAG_TOTAL_NO: if sub-tags 1 and 2 exist, the new row is 3 and all three rows show 3. The
    ''' procedure returns 1 for a first sub-tag. Otherwise, when several tags share the count,
    ''' warehouse, location and part, the lowest tag gets the summed recount quantity (or the count
    ''' sum if every recount is NULL). The other tags are voided with 'X', and the procedure returns
    ''' 2.
    ''' </summary>
    Public Shared oQUERY_CREATE_SP_654_and_up_STEP2 As String = _
    <s><![CDATA[

/****** Object:  StoredProcedure [dbo].[SP_TORSATRA_PHYS_TRACE_COUNT]    Script Date: 05/19/2015 18:08:42 ******/
IF  EXISTS (SELECT * FROM sys.objects WHERE object_id = OBJECT_ID(N'[dbo].[SP_TORSATRA_PHYS_TRACE_COUNT]') AND type in (N'P', N'PC'))
DROP PROCEDURE [dbo].[SP_TORSATRA_PHYS_TRACE_COUNT]
GO

/****** Object:  StoredProcedure [dbo].[SP_TORSATRA_PHYS_TRACE_COUNT]    Script Date: 05/19/2015 18:08:42 ******/
SET ANSI_NULLS ON
GO

SET QUOTED_IDENTIFIER ON
GO

CREATE proc [dbo].[SP_TORSATRA_PHYS_TRACE_COUNT]
@oPHYS_COUNT_ID as varchar (15),
@oWAREHOUSE_ID as varchar (15),
@oLOCATION_ID as varchar (15),
@oTAG_NO as int,
@oPART_ID as varchar (30),
@oTRACE_ID as varchar (30), -- ADDED MAY 19 2015
@oCOUNT_QTY as decimal (14,4),
@oCOUNT_DATE as datetime,
@oCOUNT_USER_ID as varchar (15),
@oCOUNT_OR_RECOUNT as varchar (1)

-- RETURN <= 0 ==> Failed
-- RETURN >  0 ==> Succeeded. Check for CODE

AS
BEGIN

DECLARE @oNEXT_SUB_TAG_NO as INT
SELECT  @oNEXT_SUB_TAG_NO = (CASE WHEN MAX(SUB_TAG_NO) > 0 THEN MAX(SUB_TAG_NO) + 1 ELSE 1 END) FROM  PHYS_TRACE_COUNT
WHERE     (PHYS_COUNT_ID = @oPHYS_COUNT_ID) AND (TAG_NO = @oTAG_NO)--this is another nite way of assigning variables

	IF (@oCOUNT_OR_RECOUNT= 'C')
		BEGIN --THIS IS FOR THE COUNT
			INSERT [PHYS_TRACE_COUNT]
				(	 [PHYS_COUNT_ID]
					,[TAG_NO]
					,[SUB_TAG_NO]
					,[TRACE_ID]
					,[SUB_TAG_TOTAL_NO]
					,[SUB_COUNT_QTY]
					,[SUB_COUNT_USER]
					--,[SUB_RECOUNT_QTY]
					--,[SUB_RECOUNT_USER]
					,[SUB_COUNT_DATE])
			VALUES
				   (@oPHYS_COUNT_ID
				   ,@oTAG_NO
				   ,@oNEXT_SUB_TAG_NO
				   ,@oTRACE_ID
				   ,1
				   ,@oCOUNT_QTY
				   ,@oCOUNT_USER_ID
				   --,<SUB_RECOUNT_QTY, decimal(14,4),>
				   --,<SUB_RECOUNT_USER, varchar(20),>
				   ,@oCOUNT_DATE)
			END
	ELSE
		BEGIN -- THIS IS FOR THE RECOUNT
			INSERT [PHYS_TRACE_COUNT]
					([PHYS_COUNT_ID]
						,[TAG_NO]
						,[SUB_TAG_NO]
						,[TRACE_ID]
						,[SUB_TAG_TOTAL_NO]
						--,[SUB_COUNT_QTY]
						--,[SUB_COUNT_USER]
						,[SUB_RECOUNT_QTY]
						,[SUB_RECOUNT_USER]
						,[SUB_COUNT_DATE])
				VALUES
					   (@oPHYS_COUNT_ID
					   ,@oTAG_NO
					   ,@oNEXT_SUB_TAG_NO
					   ,@oTRACE_ID
					   ,1
					   --,<SUB_COUNT_QTY, decimal(14,4),>
					   --,<SUB_COUNT_USER, varchar(20),>
					   ,@oCOUNT_QTY
					   ,@oCOUNT_USER_ID
					   ,@oCOUNT_DATE)
		END

UPDATE PHYS_TRACE_COUNT
SET [SUB_TAG_TOTAL_NO] = @oNEXT_SUB_TAG_NO
WHERE     (PHYS_COUNT_ID = @oPHYS_COUNT_ID) AND (TAG_NO = @oTAG_NO)

IF @oNEXT_SUB_TAG_NO = 1
	BEGIN
		RETURN 1 -- succeeded including trace
	END
ELSE

	BEGIN --This part is for dealing with multiple tags for the same part in the same location

	DECLARE @oTOT_TAGS as int
	DECLARE @oFIRST_TAG as int

	SELECT    @oTOT_TAGS =  COUNT(TAG_NO),@oFIRST_TAG = MIN(TAG_NO)
	FROM         PHYS_COUNT_TAG
	GROUP BY PHYS_COUNT_ID, WAREHOUSE_ID, LOCATION_ID, PART_ID
	HAVING      (PHYS_COUNT_ID = @oPHYS_COUNT_ID) AND (WAREHOUSE_ID = @oWAREHOUSE_ID) AND (LOCATION_ID = @oLOCATION_ID) AND (PART_ID = @oPART_ID)

	IF @oTOT_TAGS > 1
	BEGIN

	--this updates the Qty for the the first tag
	UPDATE    PHYS_COUNT_TAG
	SET              RECOUNT_QTY = CASE WHEN Z.TOT_SUB_RECOUNT_QTY IS NULL THEN Z.TOT_SUB_COUNT_QTY ELSE Z.TOT_SUB_RECOUNT_QTY END
	FROM         PHYS_COUNT_TAG INNER JOIN
							  (SELECT     PHYS_COUNT_ID, TAG_NO, SUM(SUB_COUNT_QTY) AS TOT_SUB_COUNT_QTY, SUM(SUB_RECOUNT_QTY) AS TOT_SUB_RECOUNT_QTY
								FROM          PHYS_TRACE_COUNT AS PHYS_TRACE_COUNT_1
								GROUP BY PHYS_COUNT_ID, TAG_NO) AS Z ON PHYS_COUNT_TAG.PHYS_COUNT_ID = Z.PHYS_COUNT_ID AND
						  PHYS_COUNT_TAG.TAG_NO = Z.TAG_NO
	WHERE     (PHYS_COUNT_TAG.PHYS_COUNT_ID = @oPHYS_COUNT_ID) AND (PHYS_COUNT_TAG.WAREHOUSE_ID = @oWAREHOUSE_ID) AND
						  (PHYS_COUNT_TAG.LOCATION_ID = @oLOCATION_ID) AND (PHYS_COUNT_TAG.PART_ID = @oPART_ID) AND (PHYS_COUNT_TAG.TAG_NO = @oFIRST_TAG)

	-- This will void all tags except the firt one
	UPDATE    PHYS_COUNT_TAG
	SET              STATUS = 'X'
	WHERE     (PHYS_COUNT_ID = @oPHYS_COUNT_ID) AND (WAREHOUSE_ID = @oWAREHOUSE_ID) AND (LOCATION_ID = @oLOCATION_ID) AND (PART_ID = @oPART_ID) AND
						  (TAG_NO <> @oFIRST_TAG)

	END

	RETURN 2 -- succeeded BUT --> There is already a tag defined for this Part and Location.  To prevent duplicate traced tags, new sub-tags are automatically appended to an existing tag.
--Here I will determine if the part already has counts in the same location, if so, I need to void all the tags except the firt one and increase the qty

	END
END

GO

 ]]></s>.Value

    ''' <summary>
    ''' Query to Drop the Stored Porcedures.
    ''' </summary>
    Public Shared oQUERY_DROP_SP As String = _
    <s><![CDATA[

/****** Object:  StoredProcedure [dbo].[SP_TORSATRA_PHYSICAL_COUNT_TAGS]    Script Date: 10/26/2014 19:49:42 ******/
IF  EXISTS (SELECT * FROM sys.objects WHERE object_id = OBJECT_ID(N'[dbo].[SP_TORSATRA_PHYSICAL_COUNT_TAGS]') AND type in (N'P', N'PC'))
DROP PROCEDURE [dbo].[SP_TORSATRA_PHYSICAL_COUNT_TAGS]

IF  EXISTS (SELECT * FROM sys.objects WHERE object_id = OBJECT_ID(N'[dbo].[SP_TORSATRA_PHYS_TRACE_COUNT]') AND type in (N'P', N'PC'))
DROP PROCEDURE [dbo].[SP_TORSATRA_PHYS_TRACE_COUNT]

 ]]></s>.Value

End Class
