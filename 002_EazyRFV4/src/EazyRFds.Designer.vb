'''<summary>
'''Represents a strongly typed in-memory cache of data.
'''</summary>
<Global.System.Serializable(),  _
 Global.System.ComponentModel.DesignerCategoryAttribute("code"),  _
 Global.System.ComponentModel.ToolboxItem(true),  _
 Global.System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedDataSetSchema"),  _
 Global.System.Xml.Serialization.XmlRootAttribute("EazyRFds"),  _
 Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.DataSet")>  _
Partial Public Class EazyRFds
    Inherits Global.System.Data.DataSet
    
    Private tableAppareilDt As AppareilDtDataTable
    
    Private tableParamsDt As ParamsDtDataTable
    
    Public Sub New()
        MyBase.New
        Me.BeginInit
        Me.InitClass
        Me.EndInit
    End Sub
    
    Public ReadOnly Property AppareilDt() As AppareilDtDataTable
        Get
            Return Me.tableAppareilDt
        End Get
    End Property
    
    Public ReadOnly Property ParamsDt() As ParamsDtDataTable
        Get
            Return Me.tableParamsDt
        End Get
    End Property
    
    Private Sub InitClass()
        Me.DataSetName = "EazyRFds"
        Me.tableAppareilDt = New AppareilDtDataTable()
        MyBase.Tables.Add(Me.tableAppareilDt)
        Me.tableParamsDt = New ParamsDtDataTable()
        MyBase.Tables.Add(Me.tableParamsDt)
    End Sub
    
    <Global.System.Serializable(),  _
     Global.System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedTableSchema")>  _
    Partial Public Class AppareilDtDataTable
        Inherits Global.System.Data.TypedTableBase(Of AppareilDtRow)
        
        Private columnsiteid, columnrooid, columnupdateid, columnupdatedate, columnbarcodepers, columnservicecode As Global.System.Data.DataColumn
        Private columnbranche, columncompta, columnimmo, columnmarque, columnmodele, columnfamaste, columnadresseip As Global.System.Data.DataColumn
        Private columnporteip, columnaffecte, columncollecte, columnje7, columnje8, columnje9, columneazyscanident As Global.System.Data.DataColumn
        Private columneazyscancomment, columneazyscanupdatedate, columngeoloc, columnstatus, columncgi, columnbdf As Global.System.Data.DataColumn
        Private columnedit, columntype2, columneditdate, columnetatcdf, columnetatdetail, columnm_id, columneditfw As Global.System.Data.DataColumn
        Private columneditcode, columneditbdf, columnnewfw, columnuserfw, columnnewcode, columnnewbdf, columnuserbdf As Global.System.Data.DataColumn
        Private columnusercode, columnuserequip, columnclosed, columndateclosed, columnidexplorer, columnip2 As Global.System.Data.DataColumn
        
        Private ReadOnly siteidColumnName As String = "siteid"
        Private ReadOnly rooidColumnName As String = "rooid"
        Private ReadOnly updateidColumnName As String = "updateid"
        Private ReadOnly updatedateColumnName As String = "updatedate"
        Private ReadOnly barcodepersColumnName As String = "barcodepers"
        Private ReadOnly servicecodeColumnName As String = "servicecode"
        Private ReadOnly brancheColumnName As String = "branche"
        Private ReadOnly comptaColumnName As String = "compta"
        Private ReadOnly immoColumnName As String = "immo"
        Private ReadOnly marqueColumnName As String = "marque"
        Private ReadOnly modeleColumnName As String = "modele"
        Private ReadOnly famasteColumnName As String = "famaste"
        Private ReadOnly adresseipColumnName As String = "adresseip"
        Private ReadOnly porteipColumnName As String = "porteip"
        Private ReadOnly affecteColumnName As String = "affecte"
        Private ReadOnly collecteColumnName As String = "collecte"
        Private ReadOnly je7ColumnName As String = "je7"
        Private ReadOnly je8ColumnName As String = "je8"
        Private ReadOnly je9ColumnName As String = "je9"
        Private ReadOnly eazyscanidentColumnName As String = "eazyscanident"
        Private ReadOnly eazyscancommentColumnName As String = "eazyscancomment"
        Private ReadOnly eazyscanupdatedateColumnName As String = "eazyscanupdatedate"
        Private ReadOnly geolocColumnName As String = "geoloc"
        Private ReadOnly statusColumnName As String = "status"
        Private ReadOnly cgiColumnName As String = "cgi"
        Private ReadOnly bdfColumnName As String = "bdf"
        Private ReadOnly editColumnName As String = "edit"
        Private ReadOnly type2ColumnName As String = "type2"
        Private ReadOnly editdateColumnName As String = "editdate"
        Private ReadOnly etatcdfColumnName As String = "etatcdf"
        Private ReadOnly etatdetailColumnName As String = "etatdetail"
        Private ReadOnly m_idColumnName As String = "m_id"
        Private ReadOnly editfwColumnName As String = "editfw"
        Private ReadOnly editcodeColumnName As String = "editcode"
        Private ReadOnly editbdfColumnName As String = "editbdf"
        Private ReadOnly newfwColumnName As String = "newfw"
        Private ReadOnly userfwColumnName As String = "userfw"
        Private ReadOnly newcodeColumnName As String = "newcode"
        Private ReadOnly newbdfColumnName As String = "newbdf"
        Private ReadOnly userbdfColumnName As String = "userbdf"
        Private ReadOnly usercodeColumnName As String = "usercode"
        Private ReadOnly userequipColumnName As String = "userequip"
        Private ReadOnly closedColumnName As String = "closed"
        Private ReadOnly dateclosedColumnName As String = "dateclosed"
        Private ReadOnly idexplorerColumnName As String = "idexplorer"
        Private ReadOnly ip2ColumnName As String = "ip2"
        
        Public Sub New()
            MyBase.New
            Me.TableName = "AppareilDt"
            Me.BeginInit
            Me.InitClass
            Me.EndInit
        End Sub
        
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property
        
        Default Public ReadOnly Property Item(ByVal index As Integer) As AppareilDtRow
            Get
                Return CType(Me.Rows(index), AppareilDtRow)
            End Get
        End Property
        
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New AppareilDtRow(builder)
        End Function
        
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(AppareilDtRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Private Sub InitClass()
            Me.columnsiteid = New Global.System.Data.DataColumn(Me.siteidColumnName, GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnsiteid)
            Me.columnrooid = New Global.System.Data.DataColumn(Me.rooidColumnName, GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnrooid)
            Me.columnupdateid = New Global.System.Data.DataColumn(Me.updateidColumnName, GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnupdateid)
            Me.columnupdatedate = New Global.System.Data.DataColumn(Me.updatedateColumnName, GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnupdatedate)
            Me.columnbarcodepers = New Global.System.Data.DataColumn(Me.barcodepersColumnName, GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnbarcodepers)
            Me.columnservicecode = New Global.System.Data.DataColumn(Me.servicecodeColumnName, GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnservicecode)
            Me.columnbranche = New Global.System.Data.DataColumn(Me.brancheColumnName, GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnbranche)
            Me.columncompta = New Global.System.Data.DataColumn(Me.comptaColumnName, GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columncompta)
            Me.columnimmo = New Global.System.Data.DataColumn(Me.immoColumnName, GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnimmo)
            Me.columnmarque = New Global.System.Data.DataColumn(Me.marqueColumnName, GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnmarque)
            Me.columnmodele = New Global.System.Data.DataColumn(Me.modeleColumnName, GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnmodele)
            Me.columnfamaste = New Global.System.Data.DataColumn(Me.famasteColumnName, GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnfamaste)
            Me.columnadresseip = New Global.System.Data.DataColumn(Me.adresseipColumnName, GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnadresseip)
            Me.columnporteip = New Global.System.Data.DataColumn(Me.porteipColumnName, GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnporteip)
            Me.columnaffecte = New Global.System.Data.DataColumn(Me.affecteColumnName, GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnaffecte)
            Me.columncollecte = New Global.System.Data.DataColumn(Me.collecteColumnName, GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columncollecte)
            Me.columnje7 = New Global.System.Data.DataColumn(Me.je7ColumnName, GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnje7)
            Me.columnje8 = New Global.System.Data.DataColumn(Me.je8ColumnName, GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnje8)
            Me.columnje9 = New Global.System.Data.DataColumn(Me.je9ColumnName, GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnje9)
            Me.columneazyscanident = New Global.System.Data.DataColumn(Me.eazyscanidentColumnName, GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columneazyscanident)
            Me.columneazyscancomment = New Global.System.Data.DataColumn(Me.eazyscancommentColumnName, GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columneazyscancomment)
            Me.columneazyscanupdatedate = New Global.System.Data.DataColumn(Me.eazyscanupdatedateColumnName, GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columneazyscanupdatedate)
            Me.columngeoloc = New Global.System.Data.DataColumn(Me.geolocColumnName, GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columngeoloc)
            Me.columnstatus = New Global.System.Data.DataColumn(Me.statusColumnName, GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnstatus)
            Me.columncgi = New Global.System.Data.DataColumn(Me.cgiColumnName, GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columncgi)
            Me.columnbdf = New Global.System.Data.DataColumn(Me.bdfColumnName, GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnbdf)
            Me.columnedit = New Global.System.Data.DataColumn(Me.editColumnName, GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnedit)
            Me.columntype2 = New Global.System.Data.DataColumn(Me.type2ColumnName, GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columntype2)
            Me.columneditdate = New Global.System.Data.DataColumn(Me.editdateColumnName, GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columneditdate)
            Me.columnetatcdf = New Global.System.Data.DataColumn(Me.etatcdfColumnName, GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnetatcdf)
            Me.columnetatdetail = New Global.System.Data.DataColumn(Me.etatdetailColumnName, GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnetatdetail)
            Me.columnm_id = New Global.System.Data.DataColumn(Me.m_idColumnName, GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnm_id)
            Me.columneditfw = New Global.System.Data.DataColumn(Me.editfwColumnName, GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columneditfw)
            Me.columneditcode = New Global.System.Data.DataColumn(Me.editcodeColumnName, GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columneditcode)
            Me.columneditbdf = New Global.System.Data.DataColumn(Me.editbdfColumnName, GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columneditbdf)
            Me.columnnewfw = New Global.System.Data.DataColumn(Me.newfwColumnName, GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnnewfw)
            Me.columnuserfw = New Global.System.Data.DataColumn(Me.userfwColumnName, GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnuserfw)
            Me.columnnewcode = New Global.System.Data.DataColumn(Me.newcodeColumnName, GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnnewcode)
            Me.columnnewbdf = New Global.System.Data.DataColumn(Me.newbdfColumnName, GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnnewbdf)
            Me.columnuserbdf = New Global.System.Data.DataColumn(Me.userbdfColumnName, GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnuserbdf)
            Me.columnusercode = New Global.System.Data.DataColumn(Me.usercodeColumnName, GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnusercode)
            Me.columnuserequip = New Global.System.Data.DataColumn(Me.userequipColumnName, GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnuserequip)
            Me.columnclosed = New Global.System.Data.DataColumn(Me.closedColumnName, GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnclosed)
            Me.columndateclosed = New Global.System.Data.DataColumn(Me.dateclosedColumnName, GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columndateclosed)
            Me.columnidexplorer = New Global.System.Data.DataColumn(Me.idexplorerColumnName, GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnidexplorer)
            Me.columnip2 = New Global.System.Data.DataColumn(Me.ip2ColumnName, GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnip2)
        End Sub
        
    End Class
    
    Partial Public Class ParamsDtDataTable
        
        Private columnAutoMtdeviceName, columnProxyIpAddress, columnParam03, columnBreakThresh, columnCBStepFreq As Global.System.Data.DataColumn
        Private columnParam06, columnStopFreq, columnDateCreation, columnMTDThresh, columnCounterM, columnST500PortName As Global.System.Data.DataColumn
        Private columnParam12, columnID, columnLimitStartFreq, columnLimitStopFreq, columnParam16, columnExtractCode As Global.System.Data.DataColumn
        Private columnParam18, columnParam19, columnParam20, columnParam21, columnParam22, columnParam23, columnParam24 As Global.System.Data.DataColumn
        Private columnCounterN, columnParam26, columnSaveScreenshotResolution, columnST700autoDetect, columnParam29 As Global.System.Data.DataColumn
        Private columnParam30, columnAutoMtIpAddress, columnParam32, columnParam33, columnSaveScreenshotOnActions As Global.System.Data.DataColumn
        Private columnAutoSaveDeviceOnDeviceName, columnParam36, columnIsDefaultStopFreq, columnParam38 As Global.System.Data.DataColumn
        Private columnCounterErrorTime, columnParam40, columnParam41, columnParam42, columnParam43, columnParam44 As Global.System.Data.DataColumn
        Private columnParam45, columnParam46, columnParam47, columnParam48, columnComboAutoMTPorts, columnParam50 As Global.System.Data.DataColumn
        Private columnParam51, columnParam52, columnParam53, columnParam54, columnParam55, columnComboPorts As Global.System.Data.DataColumn
        Private columnSnifferPortBaudRate, columnParam58, columnParam59, columnParam60, columnParam61, columnParam62 As Global.System.Data.DataColumn
        Private columnParam63, columnParam64, columnParam65, columnParam66, columnIsDefaultCBStepFreq, columnParam68 As Global.System.Data.DataColumn
        Private columnParam69, columnParam70, columnComboCollectionPorts, columnParam72, columnParam73, columnParam74 As Global.System.Data.DataColumn
        Private columnRepeaterIpAddress, columnParam76, columnParam77 As Global.System.Data.DataColumn
        Private columnFila_ID, columnxid_equipo_Name, columnAzimut_Var, columnPortPilot_Var, columnGPS1_Name As Global.System.Data.DataColumn
        Private columnLapsoRegisPause_Var, columnFieldForce_Var, columnPath_W, columnTechnology_Name, columnxGpsActive As Global.System.Data.DataColumn
        Private columnxtecnologia_ID, columnNombre, columnPilot_Var, columnFlyBy_Var, columnBTS1_Name As Global.System.Data.DataColumn
        Private columnDC_TAC_BSC_MSC, columnTRK_Var, columnLat_F, columnLon_F, columnxGPSBaudRate_Name, columnxRevision As Global.System.Data.DataColumn
        Private columnxPuerto_Name, columnxDefaultParam, columnTraceGPS_File, columnxFTPActive_Var As Global.System.Data.DataColumn
        Private columnAltitudeUnit_Var, columnLat_Name, columnBTS2_Name, columnxPortPilotGPS_Name, columnVDOP_Name As Global.System.Data.DataColumn
        Private columnaltitud_Name, columnMapping_Var, columnDATE_Var, columnComment1, columnMode_Name, columnASU_Var As Global.System.Data.DataColumn
        Private columnBTS3_Name, columnTitulo, columnTitulo_2, columnFallModeColum, columnFallModeCanal As Global.System.Data.DataColumn
        Private columnFallModeError, columnNameVar, columnPDOP_Name, columnBandwitdth_W, columnxPath_Ruta_Fall As Global.System.Data.DataColumn
        Private columnwmts, columnMultidestroyer, columnSpirentGPSPNT, columnPhone_Var, columnSPIRENT_Var As Global.System.Data.DataColumn
        Private columnMultiple_FileName, columnccxtecnologia_ID, columnPort_Pilot_MS_Var, columnLast_Xml_Open As Global.System.Data.DataColumn
        Private columnLimitCalRx_Name2, columnNetMode_Var, columnNote_Name, columnTS_Name, columnGXT2_Name As Global.System.Data.DataColumn
        Private columnUser_Name, columnCellID_Name, columnGPS_Var, columnTRK_Name, columnBatery_Var, columnAzimut_Name As Global.System.Data.DataColumn
        Private columnMulti_BSC_MSC, columnxtecnologia_IDSpirent, columnProviderHTTP_Name, columncc8tecnologia_ID As Global.System.Data.DataColumn
        Private columnCombinedScan, columnVDOP_Var, columnCoord0_Var, columnxPingTimeOut_W, columnSonyEricsonOBS_Var As Global.System.Data.DataColumn
        Private columnMute_Var, columnLogs_Var, columnxTraceFtp_Folder, columnFreq_Start, columnCoord_Var As Global.System.Data.DataColumn
        Private columnLTE_Name, columnLastFiles_Var, columnCallNo_Var, columnPDOP_Var, columnLimitCalRx_Name As Global.System.Data.DataColumn
        Private columnxPuerto_Running, columnSpirentGPS_Name, columnCC_BSC_MSC, columnxTraceKpi_Folder, columnForm_Top As Global.System.Data.DataColumn
        Private columnForm_hwnd, columnSpec_hwnd, columnListN_Var, columnPort_Mobile_Name, columnxid_equipo_Running As Global.System.Data.DataColumn
        Private columnxGpsRuning, columnxPing_W, columnGPSCS_Name, columnPing_Var, columnAIG_Var, columnMax_Samples As Global.System.Data.DataColumn
        Private columnTestKPISingle, columnCC6tecnologia_ID, columnAIG_Name, columnFTPActive_Var, columnCS_BSC As Global.System.Data.DataColumn
        Private columnTestKPI_Var, columnCodeUser_Name, columnDate_Name, columnSony_Eric_OBSCMD As Global.System.Data.DataColumn
        Private columnxTraceFtp_ItemDoble_W, columnPortGps_Name, columnGXT1_Name, columnBTS_Name, columnMode_Var As Global.System.Data.DataColumn
        Private columnAG_Var, columnMinutes_Var, columnComments_Name, columnxGPS_Retry, columnRuningPortLock As Global.System.Data.DataColumn
        Private columndbps_Name, columnTestDev_Var, columnxtecnologia_IDLTE, columnBand_Name, columnDistance_Var As Global.System.Data.DataColumn
        Private columnSws_Path, columnCoord_Name, columnGPS9_Name, columnxTraceFtp_ItemDoble_Var As Global.System.Data.DataColumn
        Private columnxtecnologia_IDScan_Spectrum, columnComments_Var, columnEvent_Var, columnComment_Var As Global.System.Data.DataColumn
        Private columnIPLAN_Var, columnCH_Var, columnxPingMaxWaitTimeOut_W, columnxtecnologia_IDRFEXP, columnHour_Var As Global.System.Data.DataColumn
        Private columnCalFalse_Var, columnxPath_Ruta_RFexp, columnCrashMC8_Var, columnPLMN_Name, columnModeReceived_Var As Global.System.Data.DataColumn
        Private columnTechnology_Var, columnMeas_Var, columnMode_BTS, columnxtecnologia_IDMC8, columnTAC_Name As Global.System.Data.DataColumn
        Private columnPSC_Var, columnCadena, columnCadena_2, columnTDSCDMA, columnxid_Lugar_Name, columnFTPDownload_Var As Global.System.Data.DataColumn
        Private columnSpectrum_Var, columnFTPUD_Var, columnCountry_Name, columnHitsComments_Name, columnSpectrum_W As Global.System.Data.DataColumn
        Private columnxPath_Ruta_Data, columnFtpProfile_W, columnLastest_VersionTest, columnLine_Var, columnSNR_Name As Global.System.Data.DataColumn
        Private columnxtecnologia_IDMC8BTS, columnFtp_w_KPI, columnSpectrumScan_Var As Global.System.Data.DataColumn
        
        Public Sub New()
            MyBase.New
            Me.TableName = "ParamsDt"
            Me.BeginInit
            Me.InitClass
            Me.EndInit
        End Sub
        
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property
        
        Default Public ReadOnly Property Item(ByVal index As Integer) As ParamsDtRow
            Get
                Return CType(Me.Rows(index), ParamsDtRow)
            End Get
        End Property
        
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New ParamsDtRow(builder)
        End Function
        
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(ParamsDtRow)
        End Function
    End Class
    
    Partial Public Class AppareilDtRow
        Inherits Global.System.Data.DataRow
        
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
        End Sub
    End Class
    
    Partial Public Class ParamsDtRow
        Inherits Global.System.Data.DataRow
        
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
        End Sub
    End Class
    
End Class
