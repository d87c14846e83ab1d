/*
 * Defines one enum of integer tag codes arranged in blocks, one block per named group such as data
 * columns, cube hierarchies, members, filters and grid state. Each block starts at a base that is
 * a multiple of 0x100. Members after the base count up by one from it, and each block closes with
 * an _EOT value at base + 0xFF. A few members are pinned to explicit values and leave gaps inside
 * their block. Because most values depend on their position, inserting, removing or reordering a
 * member changes the numbers of the members after it.
 */
namespace SydeMex.RadarCube.Common
{
    /// <summary>
    /// The underlying type is int, and the default value 0 is tgList, so an unassigned Tags
    /// variable reads as tgList.
    /// </summary>
    public enum Tags
    {
        /// <summary>
        /// Every block base is a multiple of this step, from tgList at 0 up to tgDummy at 0xFF00,
        /// and consecutive bases such as 0xA00 and 0xB00 are often exactly one step apart.
        /// </summary>
        tgStep = 0x100,
        /// <summary>
        /// This is the offset of each block's _EOT from its base. Masking any value in this enum
        /// with ~tgLast gives its block base, for example 0x160B &amp; ~0xFF = 0x1600.
        /// </summary>
        tgLast = 0xff,

        #region tgList
        /// <summary>
        /// This block spells out its values because its base is 0. tgList_Item ends at 3, well
        /// below the next base at 0xA00.
        /// </summary>
        tgList = 0x0000,
        tgList_Count = 0x0001,
        tgList_ItemType = 0x0002,
        tgList_Item = 0x0003,
        /// <summary>
        /// With base 0, tgList_EOT equals tgLast itself (0xFF), which keeps the base + tgLast
        /// pattern used by the other blocks.
        /// </summary>
        tgList_EOT = tgLast,
        #endregion

        #region tgDataColumn
        /// <summary>
        /// Members without initializers take the previous value plus one, so tgDataColumn_DataType
        /// is 0xA01 and tgDataColumn_IsBLOB is 0xA09.
        /// </summary>
        tgDataColumn = 0xA00,
        tgDataColumn_DataType,
        tgDataColumn_ColumnName,
        tgDataColumn_Caption,
        tgDataColumn_SourceColumnName,
        tgDataColumn_SourceColumnFormat,
        tgDataColumn_Calculated,
        tgDataColumn_Size,
        tgDataColumn_BIType,
        tgDataColumn_IsBLOB,
        /// <summary>
        /// The _EOT value is set explicitly, so adding members above it does not move it. A block
        /// holds at most 0xFE numbered members before one would equal the _EOT value, and C# would
        /// not report that duplicate.
        /// </summary>
        tgDataColumn_EOT = tgDataColumn + tgLast,
        #endregion

        #region tgDataIndex
        /// <summary>
        /// This base sits one tgStep above tgDataColumn. Its members run from 0xB01 (IndexName) to
        /// 0xB04 (Stream).
        /// </summary>
        tgDataIndex = 0xB00,
        tgDataIndex_IndexName,
        tgDataIndex_Ordinal,
        tgDataIndex_KeyColumn,
        tgDataIndex_Stream,
        tgDataIndex_EOT = tgDataIndex + tgLast,
        #endregion

        #region tgDataRelation
        /// <summary>
        /// The relation members take 0xC01 through 0xC05.
        /// </summary>
        tgDataRelation = 0xC00,
        tgDataRelation_RelationName,
        tgDataRelation_ChildTable,
        tgDataRelation_ParentTable,
        tgDataRelation_ChildColumns,
        tgDataRelation_ParentColumns,
        tgDataRelation_EOT = tgDataRelation + tgLast,
        #endregion

        #region tgDataTable
        /// <summary>
        /// A new member placed just before the _EOT line gets the next free number, here 0xD0A
        /// after tgDataTable_UsedInCube at 0xD09, and no existing value changes.
        /// </summary>
        tgDataTable = 0xD00,
        tgDataTable_TableName,
        tgDataTable_OriginalTable,
        tgDataTable_Columns,
        tgDataTable_Indexes,
        tgDataTable_SelfRelationColumn,
        tgDataTable_DbStreamSize,
        tgDataTable_IncludeStreams,
        tgDataTable_DbStream,
        tgDataTable_MemoStream,
        tgDataTable_UsedInCube,
        tgDataTable_EOT = tgDataTable + tgLast,
        #endregion

        #region tgDataSet
        tgDataSet = 0xE00,
        tgDataSet_WorkingDirectory,
        tgDataSet_Tables,
        tgDataSet_Relations,
        tgDataSet_EOT = tgDataSet + tgLast,
        #endregion

        #region tgWorkingDirectory
        tgWorkingDirectory = 0xF00,
        tgWorkingDirectory_UseSystemTemp,
        tgWorkingDirectory_CustomDirectory,
        tgWorkingDirectory_RandomDirectory,
        tgWorkingDirectory_EOT = tgWorkingDirectory + tgLast,
        #endregion

        #region tgInternalFactTable
        /// <summary>
        /// 0x1000 continues the step sequence after tgWorkingDirectory at 0xF00, so
        /// tgInternalFactTable_Row is 0x1004.
        /// </summary>
        tgInternalFactTable = 0x1000,
        tgInternalFactTable_RecordCount,
        tgInternalFactTable_LevelCount,
        tgInternalFactTable_MeasureCount,
        tgInternalFactTable_Row,
        tgInternalFactTable_EOT = tgInternalFactTable + tgLast,
        #endregion

        #region tgPermanentCubeData
        /// <summary>
        /// Guid through FactTableName take 0x1101 to 0x1104.
        /// </summary>
        tgPermanentCubeData = 0x1100,
        tgPermanentCubeData_Guid,
        tgPermanentCubeData_Dataset,
        tgPermanentCubeData_InternalFactTable,
        tgPermanentCubeData_FactTableName,
        tgPermanentCubeData_EOT = tgPermanentCubeData + tgLast,
        #endregion

        #region tgVariableCubeData
        tgVariableCubeData = 0x1200,
        tgVariableCubeData_Dimensions,
        tgVariableCubeData_Measures,
        tgVariableCubeData_LevelsList,
        tgVariableCubeData_Active,
        tgVariableCubeData_EOT = tgVariableCubeData + tgLast,
        #endregion

        #region tgInfoAttribute
        tgInfoAttribute = 0x1300,
        tgInfoAttribute_SourceField,
        tgInfoAttribute_DisplayName,
        tgInfoAttribute_UniqueName,
        tgInfoAttribute_Description,
        tgInfoAttribute_FieldType,
        tgInfoAttribute_EOT = tgInfoAttribute + tgLast,
        #endregion

        #region tgCubeLevel
        /// <summary>
        /// Thirteen members follow the base, so tgCubeLevel_BIMembersType is 0x140D.
        /// </summary>
        tgCubeLevel = 0x1400,
        tgCubeLevel_FirstLevelMembersCount,
        tgCubeLevel_DisplayName,
        tgCubeLevel_UniqueName,
        tgCubeLevel_Description,
        tgCubeLevel_MDXLevelIndex,
        tgCubeLevel_MembersCount,
        tgCubeLevel_LevelType,
        tgCubeLevel_FormatString,
        tgCubeLevel_SourceHierarchy,
        tgCubeLevel_FetchedCount,
        tgCubeLevel_ID,
        tgCubeLevel_InfoAttributeName,
        tgCubeLevel_BIMembersType,
        tgCubeLevel_EOT = tgCubeLevel + tgLast,
        #endregion

        #region tgCubeHierarchy
        /// <summary>
        /// This is the largest block. Its 48 numbered members run from ChildrenCount at 0x1501 to
        /// DefaultMember at 0x1530, well inside the 0xFE-member limit.
        /// </summary>
        tgCubeHierarchy = 0x1500,
        tgCubeHierarchy_ChildrenCount,
        tgCubeHierarchy_NextLevelChildrenCount,
        tgCubeHierarchy_LeafMember,
        tgCubeHierarchy_Origin,
        tgCubeHierarchy_DisplayName,
        tgCubeHierarchy_UniqueName,
        tgCubeHierarchy_Description,
        tgCubeHierarchy_TotalCaption,
        tgCubeHierarchy_DisplayField,
        tgCubeHierarchy_ParentField,
        tgCubeHierarchy_IDField,
        tgCubeHierarchy_TypeOfMembers,
        tgCubeHierarchy_InfoAttributes,
        tgCubeHierarchy_CalculatedByRows,
        tgCubeHierarchy_Children,
        tgCubeHierarchy_FormatString,
        tgCubeHierarchy_MDXLevelNames,
        tgCubeHierarchy_DescriptionField,
        tgCubeHierarchy_DisplayFieldType,
        tgCubeHierarchy_ParentFieldType,
        tgCubeHierarchy_IDFieldType,
        tgCubeHierarchy_DisplayFolder,
        tgCubeHierarchy_DataTable,
        tgCubeHierarchy_MembersWithData,
        tgCubeHierarchy_MemberIsNull,
        tgCubeHierarchy_UnknownMemberName,
        tgCubeHierarchy_DiscretizationMethod,
        tgCubeHierarchy_DiscretizationBucketCount,
        tgCubeHierarchy_DiscretizationBucketFormat,
        tgCubeHierarchy_Alignment,
        tgCubeHierarchy_HierarchyAppearance,
        tgCubeHierarchy_TotalAppearance,
        tgCubeHierarchy_DenyResort,
        tgCubeHierarchy_DenyChangeTotalAppearance,
        tgCubeHierarchy_DenyRegroup,
        tgCubeHierarchy_DenyFilter,
        tgCubeHierarchy_DenyPopupOnCaptions,
        tgCubeHierarchy_DenyPopupOnLabels,
        tgCubeHierarchy_DenyHierarchyEditor,
        tgCubeHierarchy_DenySwapMembers,
        tgCubeHierarchy_NotVisible,
        tgCubeHierarchy_NotTakeFiltersIntoCalculations,
        tgCubeHierarchy_ShowEmptyLines,
        tgCubeHierarchy_BIType,
        tgCubeHierarchy_Levels,
        tgCubeHierarchy_MembersStream,
        tgCubeHierarchy_BaseNamedSetHierarchies,
        tgCubeHierarchy_DefaultMember,
        tgCubeHierarchy_EOT = tgCubeHierarchy + tgLast,
        #endregion

        #region tgCubeMember 
        /// <summary>
        /// tgCubeMember_Rank is the eleventh member, so it is 0x160B. Masking it with ~tgLast gives
        /// back 0x1600.
        /// </summary>
        tgCubeMember = 0x1600,
        tgCubeMember_DisplayName,
        tgCubeMember_UniqueName,
        tgCubeMember_ShortName,
        tgCubeMember_Parent,
        tgCubeMember_Description,
        tgCubeMember_Ragged,
        tgCubeMember_ID,
        tgCubeMember_StringID,
        tgCubeMember_StringParentID,
        tgCubeMember_HideSystemGeneratedMember,
        tgCubeMember_Rank,
        tgCubeMember_LevelIndex,
        tgCubeMember_IsTotal,
        tgCubeMember_BIDate,
        tgCubeMember_InfoAttributes,
        tgCubeMember_IsLeaf,
        tgCubeMember_ChildrenCount,
        tgCubeMember_EOT = tgCubeMember + tgLast,
        #endregion

        #region tgMember
        tgMember = 0x1700,
        tgMember_UniqueName,
        tgMember_DisplayName,
        tgMember_ShortName,
        tgMember_Description,
        tgMember_MemberType,
        tgMember_Rank,
        tgMember_Visible,
        tgMember_Depth,
        tgMember_VirtualID,
        tgMember_ParentUniqueName,
        tgMember_Children,
        /// <summary>
        /// The explicit value keeps this member at 0x1732 however many members come before it.
        /// tgMember_Children is 0x170B, so 0x170C to 0x1731 are unused in this block.
        /// </summary>
        tgMember_Filtered = 0x1732,
        tgMember_EOT = tgMember + tgLast,
        #endregion

        #region tgCalculatedMember
        tgCalculatedMember = 0x1800,
        tgCalculatedMember_Position,
        tgCalculatedMember_Expresion,
        tgCalculatedMember_Inherited,
        tgCalculatedMember_EOT = tgCalculatedMember + tgLast,
        #endregion

        #region tgGroupMember
        tgGroupMember = 0x1900,
        tgGroupMember_Position,
        tgGroupMember_Deleteable,
        tgGroupMember_Inherited,
        tgGroupMember_EOT = tgGroupMember + tgLast,
        #endregion

        #region tgHierarchy
        /// <summary>
        /// The first run of members is counted from the base, ending with tgHierarchy_VirtualMember
        /// at 0x1A07.
        /// </summary>
        tgHierarchy = 0x1A00,
        tgHierarchy_UniqueMembersCount,
        tgHierarchy_ChildrenCount,
        tgHierarchy_NextLevelChildrenCount,
        tgHierarchy_LeafMember,
        tgHierarchy_StaticMembersCount,
        tgHierarchy_StaticMember,
        tgHierarchy_VirtualMember,

        /// <summary>
        /// Counting restarts here at 0x1A1F, so 0x1A08 to 0x1A1E are unused. The members after it
        /// follow on from this value, ending with tgHierarchy_DenyMultiselect at 0x1A39.
        /// </summary>
        tgHierarchy_UniqueName = 0x1A1F,
        tgHierarchy_Alignment,
        tgHierarchy_DenyChangeTotalAppearance,
        tgHierarchy_DenyFilter,
        tgHierarchy_DenyHierarchyEditor,
        tgHierarchy_DenyPopupOnCaptions,
        tgHierarchy_DenyPopupOnLabels,
        tgHierarchy_DenyRegroup,
        tgHierarchy_DenyResort,
        tgHierarchy_DenySwapMembers,
        tgHierarchy_DisplayName,
        tgHierarchy_Filtered,
        tgHierarchy_FormatString,
        tgHierarchy_Apearance,
        tgHierarchy_Initialized,
        tgHierarchy_Intelligence,
        tgHierarchy_Levels,
        tgHierarchy_OverrideSortMethods,
        tgHierarchy_ShowEmptyLines,
        tgHierarchy_SortType,
        tgHierarchy_NotTakeFiltersIntoCalculations,
        tgHierarchy_TotalAppearance,
        tgHierarchy_TotalCaption,
        tgHierarchy_NotUnfetchedMembersVisibility,
        tgHierarchy_NotVisible,
        tgHierarchy_MembersStream,
        tgHierarchy_DenyMultiselect,


        /// <summary>
        /// Blank lines do not affect the numbering. A member added right after
        /// tgHierarchy_DenyMultiselect would take 0x1A3A.
        /// </summary>
        tgHierarchy_EOT = tgHierarchy + tgLast,
        #endregion

        #region tgDataRow
        /// <summary>
        /// Ignore, NonLeafData and Data take 0x1B01 to 0x1B03.
        /// </summary>
        tgDataRow = 0x1B00,
        tgDataRow_Ignore,
        tgDataRow_NonLeafData,
        tgDataRow_Data,
        tgDataRow_EOT = tgDataRow + tgLast,
        #endregion

        #region tgCubeMeasure 
        /// <summary>
        /// tgCubeMeasure_MeasureID is the fifteenth member, so it is 0x1C0F.
        /// </summary>
        tgCubeMeasure = 0x1C00,
        tgCubeMeasure_DisplayName,
        tgCubeMeasure_DisplayFolder,
        tgCubeMeasure_Expression,
        tgCubeMeasure_UniqueName,
        tgCubeMeasure_Description,
        tgCubeMeasure_DefaultFormat,
        tgCubeMeasure_IsKPI,
        tgCubeMeasure_KPIStatusImageIndex,
        tgCubeMeasure_AggregateFunction,
        tgCubeMeasure_CalculatedByRows,
        tgCubeMeasure_SourceField,
        tgCubeMeasure_FieldType,
        tgCubeMeasure_DataTable,
        tgCubeMeasure_Visible,
        tgCubeMeasure_MeasureID,
        tgCubeMeasure_EOT = tgCubeMeasure + tgLast,
        #endregion

        #region tgLevel
        /// <summary>
        /// The bases jump from 0x1C00 to 0x5100, so no block lies between 0x1D00 and 0x50FF.
        /// </summary>
        tgLevel = 0x5100,
        tgLevel_Depth,
        tgLevel_Filters,
        tgLevel_Index,
        tgLevel_PagerSettings,
        tgLevel_SortType,
        tgLevel_TotalCaption,
        tgLevel_Filter,
        tgLevel_EOT = tgLevel + tgLast,
        #endregion

        #region tgFilter
        /// <summary>
        /// The filter fields are numbered 0x5201 (BitmapURL) through 0x5208 (LevelName).
        /// </summary>
        tgFilter = 0x5200,
        tgFilter_BitmapURL,
        tgFilter_Name,
        tgFilter_Type,
        tgFilter_Condition,
        tgFilter_MeasureName,
        tgFilter_FirstValue,
        tgFilter_SecondValue,
        tgFilter_LevelName,
        tgFilter_EOT = tgFilter + tgLast,
        #endregion

        #region tgPagerSettings
        /// <summary>
        /// Only two members follow the base here: AllowPaging at 0x5301 and LinesInFrame at 0x5302.
        /// </summary>
        tgPagerSettings = 0x5300,
        tgPagerSettings_AllowPaging,
        tgPagerSettings_LinesInFrame,
        tgPagerSettings_EOT = tgPagerSettings + tgLast,
        #endregion

        #region tgIntelligence
        tgIntelligence = 0x5400,
        tgIntelligence_MeasuresCount,
        tgIntelligence_DisplayName,
        tgIntelligence_Expression,
        tgIntelligence_Type,
        tgIntelligence_Group,
        tgIntelligence_EOT = tgIntelligence + tgLast,
        #endregion

        #region tgDimension
        tgDimension = 0x5500,
        tgDimension_NotVisible,
        tgDimension_UniqueName,
        tgDimension_Hierarchies,
        tgDimension_EOT = tgDimension + tgLast,
        #endregion

        #region tgMeasureShowMode 
        /// <summary>
        /// Mode through BitmapUrl take 0x5601 to 0x5605.
        /// </summary>
        tgMeasureShowMode = 0x5600,
        tgMeasureShowMode_Mode,
        tgMeasureShowMode_Visible,
        tgMeasureShowMode_Caption,
        tgMeasureShowMode_UniqueName,
        tgMeasureShowMode_BitmapUrl,
        tgMeasureShowMode_EOT = tgMeasureShowMode + tgLast,
        #endregion

        #region tgMeasure 
        /// <summary>
        /// tgMeasure_Filter is the eleventh member, so it is 0x570B.
        /// </summary>
        tgMeasure = 0x5700,
        tgMeasure_UniqueName,
        tgMeasure_DefaultFormat,
        tgMeasure_Description,
        tgMeasure_DisplayFolder,
        tgMeasure_DisplayName,
        tgMeasure_Expression,
        tgMeasure_Function,
        tgMeasure_ID,
        tgMeasure_ShowModes,
        tgMeasure_Visible,
        tgMeasure_Filter,
        tgMeasure_EOT = tgMeasure + tgLast,
        #endregion

        #region tgLayout
        tgLayout = 0x5800,
        tgLayout_RowNodes,
        tgLayout_ColumnNodes,
        tgLayout_PageNodes,
        tgLayout_RowAxis,
        tgLayout_ColumnAxis,
        tgLayout_PageAxis,
        tgLayout_MeasureLayout,
        tgLayout_MeasurePosition,
        tgLayout_ShowMeasureIfPossible,
        tgLayout_ShowMeasureModesIfPossible,
        tgLayout_EOT = tgLayout + tgLast,
        #endregion

        #region tgOLAPGrid
        /// <summary>
        /// tgOLAPGrid_XMLStream is the ninth member, so it is 0x5909.
        /// </summary>
        tgOLAPGrid = 0x5900,
        tgOLAPGrid_Measures,
        tgOLAPGrid_Dimensions,
        tgOLAPGrid_Layout,
        tgOLAPGrid_Mode,
        tgOLAPGrid_Cellset,
        tgOLAPGrid_Engine,
        tgOLAPGrid_MetadataGuid,
        tgOLAPGrid_FilteredHierarchies,
        tgOLAPGrid_XMLStream,
        tgOLAPGrid_EOT = tgOLAPGrid + tgLast,
        #endregion

        #region tgCellset
        /// <summary>
        /// The cellset members run from OpenNodes at 0x5A01 to ExpandAllActions at 0x5A05.
        /// </summary>
        tgCellset = 0x5A00,
        tgCellset_OpenNodes,
        tgCellset_ScrolledNodes,
        tgCellset_SortingDirection,
        tgCellset_SortedColumnIndex,
        tgCellset_ExpandAllActions,
        tgCellset_EOT = tgCellset + tgLast,
        #endregion

        #region tgRequest
        tgRequest = 0x5B00,
        tgRequest_Members,
        tgRequest_Levels,
        tgRequest_Measure,
        tgRequest_MeasureMode,
        tgRequest_EOT = tgRequest + tgLast,
        #endregion

        #region tgLine
        /// <summary>
        /// The line members take 0x5C01 (ID) through 0x5C08 (LineDataType).
        /// </summary>
        tgLine = 0x5C00,
        tgLine_ID,
        tgLine_Measure,
        tgLine_Requests,
        tgLine_Mode,
        tgLine_CacheKey,
        tgLine_Depthes,
        tgLine_OriginalColumnType,
        tgLine_LineDataType,
        tgLine_EOT = tgLine + tgLast,
        #endregion

        #region tgMetaLine
        /// <summary>
        /// The members are spelled tgMetaline_ while the base and _EOT are spelled tgMetaLine.
        /// Since C# names are case-sensitive, each reference must use the exact spelling.
        /// </summary>
        tgMetaLine = 0x5D00,
        tgMetaline_ID,
        tgMetaline_Levels,
        tgMetaline_IdxArray,
        tgMetaline_HierArray,
        tgMetaline_Lines,
        tgMetaline_Limit,
        tgMetaLine_EOT = tgMetaLine + tgLast,
        #endregion

        #region tgEngine
        tgEngine = 0x5E00,
        tgEngine_Levels,
        tgEngine_Metalines,
        tgEngine_EOT = tgEngine + tgLast,
        #endregion

        #region tgCubeDimension 
        /// <summary>
        /// tgCubeDimension_KeyHierName is the sixth member, so it is 0x5F06.
        /// </summary>
        tgCubeDimension = 0x5F00,
        tgCubeDimension_DisplayName,
        tgCubeDimension_UniqueName,
        tgCubeDimension_Description,
        tgCubeDimension_DimensionType,
        tgCubeDimension_Hierarchies,
        tgCubeDimension_KeyHierName,
        tgCubeDimension_EOT = tgCubeDimension + tgLast,
        #endregion

        #region tgMeasures 
        tgMeasures = 0x6000,
        tgMeasures_MembersStream,
        tgMeasures_EOT = tgMeasures + tgLast,
        #endregion

        #region tgOLAPCube
        /// <summary>
        /// This base is 0x6100, one step above tgMeasures at 0x6000. LevelsList ends at 0x6108.
        /// </summary>
        tgOLAPCube = 0x6100,
        tgOLAPCube_DataSet,
        tgOLAPCube_FactTableName,
        tgOLAPCube_Measures,
        tgOLAPCube_Dimensions,
        tgOLAPCube_LevelName,
        tgOLAPCube_InternalFactTable,
        tgOLAPCube_Active,
        tgOLAPCube_LevelsList,
        tgOLAPCube_EOT = tgOLAPCube + tgLast,
        #endregion

        #region tgCommonStream
        /// <summary>
        /// The sequence skips 0x6200 to 0x63FF, so this base is 0x6400. ProductID through GridState
        /// take 0x6401 to 0x6406.
        /// </summary>
        tgCommonStream = 0x6400,
        tgCommonStream_ProductID,
        tgCommonStream_VersionNumber,
        tgCommonStream_CompressionMethod,
        tgCommonStream_OLAPCube,
        tgCommonStream_UserData,
        tgCommonStream_GridState,
        tgCommonStream_EOT = tgCommonStream + tgLast,
        #endregion

        #region tgASPGridSessionState
        tgASPGridSessionState = 0x6500,
        tgASPGridSessionState_CubeId,
        tgASPGridSessionState_Length,
        tgASPGridSessionState_Stream,
        tgASPGridSessionState_EOT = tgASPGridSessionState + tgLast,
        #endregion

        #region tgASPHierNode
        tgASPHierNode = 0x6600,
        tgASPHierNode_MemberName,
        tgASPHierNode_HasCustomMembers,
        tgASPHierNode_IsCustomMember,
        tgASPHierNode_Checked,
        tgASPHierNode_Expanded,
        tgASPHierNode_ParentName,
        tgASPHierNode_Children,
        tgASPHierNode_EOT = tgASPHierNode + tgLast,
        #endregion

        #region tgASPHierNodes
        tgASPHierNodes = 0x6700,
        tgASPHierNodes_Count,
        tgASPHierNodes_Frame1,
        tgASPHierNodes_Frame2,
        tgASPHierNodes_CurrentPage,
        tgASPHierNodes_ItemsInPage,
        tgASPHierNodes_TotalCount,
        tgASPHierNodes_EOT = tgASPHierNodes + tgLast,
        #endregion

        #region tgASPHierEditor
        /// <summary>
        /// The editor members run from FilterString at 0x6801 to ContextLevelName at 0x6804.
        /// </summary>
        tgASPHierEditor = 0x6800,
        tgASPHierEditor_FilterString,
        tgASPHierEditor_HierarchyName,
        tgASPHierEditor_Root,
        tgASPHierEditor_ContextLevelName,
        tgASPHierEditor_EOT = tgASPHierEditor + tgLast,
        #endregion

        #region tgMDCubeSessionState
        tgMDCubeSessionState = 0x6900,
        tgMDCubeSessionState_Stream,
        tgMDCubeSessionState_MDXSessionID,
        tgMDCubeSessionState_EOT = tgMDCubeSessionState + tgLast,
        #endregion

        #region tgMeasureFilter 
        /// <summary>
        /// This is the highest block with members, spanning 0x6A00 to its _EOT at 0x6AFF.
        /// </summary>
        tgMeasureFilter = 0x6A00,
        tgMeasureFilter_BitmapURL,
        tgMeasureFilter_Condition,
        tgMeasureFilter_FirstValue,
        tgMeasureFilter_SecondValue,
        tgMeasureFilter_RestrictsTo,
        tgMeasureFilter_EOT = tgMeasureFilter + tgLast,
        #endregion

        /// <summary>
        /// This is the largest value in the enum. It has the base form of a block but no members
        /// and no _EOT. Any new block must use a base below it to keep the ordering.
        /// </summary>
        tgDummy = 0xFF00
    };


}
