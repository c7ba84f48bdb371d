Option Strict Off
Option Explicit On

<Global.System.Serializable(),  _
 Global.System.ComponentModel.DesignerCategoryAttribute("code"),  _
 Global.System.ComponentModel.ToolboxItem(True),  _
 Global.System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedDataSetSchema"),  _
 Global.System.Xml.Serialization.XmlRootAttribute("EazyRFds"),  _
 Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.DataSet")>  _
Partial Public Class EazyRFds
    Inherits Global.System.Data.DataSet
    
    <Global.System.Serializable(),  _
     Global.System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedTableSchema")>  _
    Partial Public Class ParamsDtDataTable
        Inherits Global.System.Data.TypedTableBase(Of ParamsDtRow)
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Friend Sub InitVars()
            Me.columnAutoMtdeviceName = MyBase.Columns(Global.EazyRF_V4.mcXXTcYbfkVqkTGt2n.wMWjpxsQTBJLDqPfNy.q83fSxBgcCU(776992))
            Me.columnProxyIpAddress = MyBase.Columns(Global.EazyRF_V4.mcXXTcYbfkVqkTGt2n.wMWjpxsQTBJLDqPfNy.q83fSxBgcCU(777034))
            Me.columnParam03 = MyBase.Columns(Global.EazyRF_V4.mcXXTcYbfkVqkTGt2n.wMWjpxsQTBJLDqPfNy.q83fSxBgcCU(777078))
            Me.columnBreakThresh = MyBase.Columns(Global.EazyRF_V4.mcXXTcYbfkVqkTGt2n.wMWjpxsQTBJLDqPfNy.q83fSxBgcCU(777116))
            Me.columnCBStepFreq = MyBase.Columns(Global.EazyRF_V4.mcXXTcYbfkVqkTGt2n.wMWjpxsQTBJLDqPfNy.q83fSxBgcCU(777156))
            Me.columnParam06 = MyBase.Columns(Global.EazyRF_V4.mcXXTcYbfkVqkTGt2n.wMWjpxsQTBJLDqPfNy.q83fSxBgcCU(777194))
            Me.columnStopFreq = MyBase.Columns(Global.EazyRF_V4.mcXXTcYbfkVqkTGt2n.wMWjpxsQTBJLDqPfNy.q83fSxBgcCU(777234))
            Me.columnDateCreation = MyBase.Columns(Global.EazyRF_V4.mcXXTcYbfkVqkTGt2n.wMWjpxsQTBJLDqPfNy.q83fSxBgcCU(777272))
            Me.columnMTDThresh = MyBase.Columns(Global.EazyRF_V4.mcXXTcYbfkVqkTGt2n.wMWjpxsQTBJLDqPfNy.q83fSxBgcCU(777314))
            Me.columnCounterM = MyBase.Columns(Global.EazyRF_V4.mcXXTcYbfkVqkTGt2n.wMWjpxsQTBJLDqPfNy.q83fSxBgcCU(777352))
            Me.columnST500PortName = MyBase.Columns(Global.EazyRF_V4.mcXXTcYbfkVqkTGt2n.wMWjpxsQTBJLDqPfNy.q83fSxBgcCU(777394))
            Me.columnParam12 = MyBase.Columns(Global.EazyRF_V4.mcXXTcYbfkVqkTGt2n.wMWjpxsQTBJLDqPfNy.q83fSxBgcCU(777428))
            Me.columnID = MyBase.Columns(Global.EazyRF_V4.mcXXTcYbfkVqkTGt2n.wMWjpxsQTBJLDqPfNy.q83fSxBgcCU(777472))
            Me.columnLimitStartFreq = MyBase.Columns(Global.EazyRF_V4.mcXXTcYbfkVqkTGt2n.wMWjpxsQTBJLDqPfNy.q83fSxBgcCU(777512))
            Me.columnLimitStopFreq = MyBase.Columns(Global.EazyRF_V4.mcXXTcYbfkVqkTGt2n.wMWjpxsQTBJLDqPfNy.q83fSxBgcCU(777538))
            Me.columnParam16 = MyBase.Columns(Global.EazyRF_V4.mcXXTcYbfkVqkTGt2n.wMWjpxsQTBJLDqPfNy.q83fSxBgcCU(777556))
            Me.columnExtractCode = MyBase.Columns(Global.EazyRF_V4.mcXXTcYbfkVqkTGt2n.wMWjpxsQTBJLDqPfNy.q83fSxBgcCU(777590))
            Me.columnParam18 = MyBase.Columns(Global.EazyRF_V4.mcXXTcYbfkVqkTGt2n.wMWjpxsQTBJLDqPfNy.q83fSxBgcCU(777624))
            Me.columnParam19 = MyBase.Columns(Global.EazyRF_V4.mcXXTcYbfkVqkTGt2n.wMWjpxsQTBJLDqPfNy.q83fSxBgcCU(777670))
            Me.columnParam20 = MyBase.Columns(Global.EazyRF_V4.mcXXTcYbfkVqkTGt2n.wMWjpxsQTBJLDqPfNy.q83fSxBgcCU(777700))
            Me.columnParam21 = MyBase.Columns(Global.EazyRF_V4.mcXXTcYbfkVqkTGt2n.wMWjpxsQTBJLDqPfNy.q83fSxBgcCU(777738))
            Me.columnParam22 = MyBase.Columns(Global.EazyRF_V4.mcXXTcYbfkVqkTGt2n.wMWjpxsQTBJLDqPfNy.q83fSxBgcCU(777778))
            Me.columnParam23 = MyBase.Columns(Global.EazyRF_V4.mcXXTcYbfkVqkTGt2n.wMWjpxsQTBJLDqPfNy.q83fSxBgcCU(777816))
            Me.columnParam24 = MyBase.Columns(Global.EazyRF_V4.mcXXTcYbfkVqkTGt2n.wMWjpxsQTBJLDqPfNy.q83fSxBgcCU(777858))
            Me.columnCounterN = MyBase.Columns(Global.EazyRF_V4.mcXXTcYbfkVqkTGt2n.wMWjpxsQTBJLDqPfNy.q83fSxBgcCU(777892))
            Me.columnParam26 = MyBase.Columns(Global.EazyRF_V4.mcXXTcYbfkVqkTGt2n.wMWjpxsQTBJLDqPfNy.q83fSxBgcCU(777936))
            Me.columnSaveScreenshotResolution = MyBase.Columns(Global.EazyRF_V4.mcXXTcYbfkVqkTGt2n.wMWjpxsQTBJLDqPfNy.q83fSxBgcCU(777970))
            Me.columnST700autoDetect = MyBase.Columns(Global.EazyRF_V4.mcXXTcYbfkVqkTGt2n.wMWjpxsQTBJLDqPfNy.q83fSxBgcCU(778012))
            Me.columnParam29 = MyBase.Columns(Global.EazyRF_V4.mcXXTcYbfkVqkTGt2n.wMWjpxsQTBJLDqPfNy.q83fSxBgcCU(778054))
            Me.columnParam30 = MyBase.Columns(Global.EazyRF_V4.mcXXTcYbfkVqkTGt2n.wMWjpxsQTBJLDqPfNy.q83fSxBgcCU(778096))
            Me.columnAutoMtIpAddress = MyBase.Columns(Global.EazyRF_V4.mcXXTcYbfkVqkTGt2n.wMWjpxsQTBJLDqPfNy.q83fSxBgcCU(778138))
            Me.columnParam32 = MyBase.Columns(Global.EazyRF_V4.mcXXTcYbfkVqkTGt2n.wMWjpxsQTBJLDqPfNy.q83fSxBgcCU(778180))
            Me.columnParam33 = MyBase.Columns(Global.EazyRF_V4.mcXXTcYbfkVqkTGt2n.wMWjpxsQTBJLDqPfNy.q83fSxBgcCU(778222))
            Me.columnSaveScreenshotOnActions = MyBase.Columns(Global.EazyRF_V4.mcXXTcYbfkVqkTGt2n.wMWjpxsQTBJLDqPfNy.q83fSxBgcCU(778264))
            Me.columnAutoSaveDeviceOnDeviceName = MyBase.Columns(Global.EazyRF_V4.mcXXTcYbfkVqkTGt2n.wMWjpxsQTBJLDqPfNy.q83fSxBgcCU(778306))
            Me.columnParam36 = MyBase.Columns(Global.EazyRF_V4.mcXXTcYbfkVqkTGt2n.wMWjpxsQTBJLDqPfNy.q83fSxBgcCU(778348))
            Me.columnIsDefaultStopFreq = MyBase.Columns(Global.EazyRF_V4.mcXXTcYbfkVqkTGt2n.wMWjpxsQTBJLDqPfNy.q83fSxBgcCU(778400))
            Me.columnParam38 = MyBase.Columns(Global.EazyRF_V4.mcXXTcYbfkVqkTGt2n.wMWjpxsQTBJLDqPfNy.q83fSxBgcCU(778448))
            Me.columnCounterErrorTime = MyBase.Columns(Global.EazyRF_V4.mcXXTcYbfkVqkTGt2n.wMWjpxsQTBJLDqPfNy.q83fSxBgcCU(778478))
            Me.columnParam40 = MyBase.Columns(Global.EazyRF_V4.mcXXTcYbfkVqkTGt2n.wMWjpxsQTBJLDqPfNy.q83fSxBgcCU(778508))
            Me.columnParam41 = MyBase.Columns(Global.EazyRF_V4.mcXXTcYbfkVqkTGt2n.wMWjpxsQTBJLDqPfNy.q83fSxBgcCU(778532))
            Me.columnParam42 = MyBase.Columns(Global.EazyRF_V4.mcXXTcYbfkVqkTGt2n.wMWjpxsQTBJLDqPfNy.q83fSxBgcCU(778562))
            Me.columnParam43 = MyBase.Columns(Global.EazyRF_V4.mcXXTcYbfkVqkTGt2n.wMWjpxsQTBJLDqPfNy.q83fSxBgcCU(778590))
            Me.columnParam44 = MyBase.Columns(Global.EazyRF_V4.mcXXTcYbfkVqkTGt2n.wMWjpxsQTBJLDqPfNy.q83fSxBgcCU(778630))
            Me.columnParam45 = MyBase.Columns(Global.EazyRF_V4.mcXXTcYbfkVqkTGt2n.wMWjpxsQTBJLDqPfNy.q83fSxBgcCU(778674))
            Me.columnParam46 = MyBase.Columns(Global.EazyRF_V4.mcXXTcYbfkVqkTGt2n.wMWjpxsQTBJLDqPfNy.q83fSxBgcCU(778708))
            Me.columnParam47 = MyBase.Columns(Global.EazyRF_V4.mcXXTcYbfkVqkTGt2n.wMWjpxsQTBJLDqPfNy.q83fSxBgcCU(778756))
            Me.columnParam48 = MyBase.Columns(Global.EazyRF_V4.mcXXTcYbfkVqkTGt2n.wMWjpxsQTBJLDqPfNy.q83fSxBgcCU(778796))
            Me.columnComboAutoMTPorts = MyBase.Columns(Global.EazyRF_V4.mcXXTcYbfkVqkTGt2n.wMWjpxsQTBJLDqPfNy.q83fSxBgcCU(778836))
            Me.columnParam50 = MyBase.Columns(Global.EazyRF_V4.mcXXTcYbfkVqkTGt2n.wMWjpxsQTBJLDqPfNy.q83fSxBgcCU(778880))
            Me.columnParam51 = MyBase.Columns(Global.EazyRF_V4.mcXXTcYbfkVqkTGt2n.wMWjpxsQTBJLDqPfNy.q83fSxBgcCU(778902))
            Me.columnParam52 = MyBase.Columns(Global.EazyRF_V4.mcXXTcYbfkVqkTGt2n.wMWjpxsQTBJLDqPfNy.q83fSxBgcCU(778940))
            Me.columnParam53 = MyBase.Columns(Global.EazyRF_V4.mcXXTcYbfkVqkTGt2n.wMWjpxsQTBJLDqPfNy.q83fSxBgcCU(778970))
            Me.columnParam54 = MyBase.Columns(Global.EazyRF_V4.mcXXTcYbfkVqkTGt2n.wMWjpxsQTBJLDqPfNy.q83fSxBgcCU(779002))
            Me.columnParam55 = MyBase.Columns(Global.EazyRF_V4.mcXXTcYbfkVqkTGt2n.wMWjpxsQTBJLDqPfNy.q83fSxBgcCU(779040))
            Me.columnComboPorts = MyBase.Columns(Global.EazyRF_V4.mcXXTcYbfkVqkTGt2n.wMWjpxsQTBJLDqPfNy.q83fSxBgcCU(779074))
            Me.columnSnifferPortBaudRate = MyBase.Columns(Global.EazyRF_V4.mcXXTcYbfkVqkTGt2n.wMWjpxsQTBJLDqPfNy.q83fSxBgcCU(779116))
            Me.columnParam58 = MyBase.Columns(Global.EazyRF_V4.mcXXTcYbfkVqkTGt2n.wMWjpxsQTBJLDqPfNy.q83fSxBgcCU(779150))
            Me.columnParam59 = MyBase.Columns(Global.EazyRF_V4.mcXXTcYbfkVqkTGt2n.wMWjpxsQTBJLDqPfNy.q83fSxBgcCU(779184))
            Me.columnParam60 = MyBase.Columns(Global.EazyRF_V4.mcXXTcYbfkVqkTGt2n.wMWjpxsQTBJLDqPfNy.q83fSxBgcCU(779218))
            Me.columnParam61 = MyBase.Columns(Global.EazyRF_V4.mcXXTcYbfkVqkTGt2n.wMWjpxsQTBJLDqPfNy.q83fSxBgcCU(779246))
            Me.columnParam62 = MyBase.Columns(Global.EazyRF_V4.mcXXTcYbfkVqkTGt2n.wMWjpxsQTBJLDqPfNy.q83fSxBgcCU(779282))
            Me.columnParam63 = MyBase.Columns(Global.EazyRF_V4.mcXXTcYbfkVqkTGt2n.wMWjpxsQTBJLDqPfNy.q83fSxBgcCU(779318))
            Me.columnParam64 = MyBase.Columns(Global.EazyRF_V4.mcXXTcYbfkVqkTGt2n.wMWjpxsQTBJLDqPfNy.q83fSxBgcCU(779348))
            Me.columnParam65 = MyBase.Columns(Global.EazyRF_V4.mcXXTcYbfkVqkTGt2n.wMWjpxsQTBJLDqPfNy.q83fSxBgcCU(779390))
            Me.columnParam66 = MyBase.Columns(Global.EazyRF_V4.mcXXTcYbfkVqkTGt2n.wMWjpxsQTBJLDqPfNy.q83fSxBgcCU(779432))
            Me.columnIsDefaultCBStepFreq = MyBase.Columns(Global.EazyRF_V4.mcXXTcYbfkVqkTGt2n.wMWjpxsQTBJLDqPfNy.q83fSxBgcCU(779468))
            Me.columnParam68 = MyBase.Columns(Global.EazyRF_V4.mcXXTcYbfkVqkTGt2n.wMWjpxsQTBJLDqPfNy.q83fSxBgcCU(779516))
            Me.columnParam69 = MyBase.Columns(Global.EazyRF_V4.mcXXTcYbfkVqkTGt2n.wMWjpxsQTBJLDqPfNy.q83fSxBgcCU(779564))
            Me.columnParam70 = MyBase.Columns(Global.EazyRF_V4.mcXXTcYbfkVqkTGt2n.wMWjpxsQTBJLDqPfNy.q83fSxBgcCU(779606))
            Me.columnComboCollectionPorts = MyBase.Columns(Global.EazyRF_V4.mcXXTcYbfkVqkTGt2n.wMWjpxsQTBJLDqPfNy.q83fSxBgcCU(779640))
            Me.columnParam72 = MyBase.Columns(Global.EazyRF_V4.mcXXTcYbfkVqkTGt2n.wMWjpxsQTBJLDqPfNy.q83fSxBgcCU(779676))
            Me.columnParam73 = MyBase.Columns(Global.EazyRF_V4.mcXXTcYbfkVqkTGt2n.wMWjpxsQTBJLDqPfNy.q83fSxBgcCU(779718))
            Me.columnParam74 = MyBase.Columns(Global.EazyRF_V4.mcXXTcYbfkVqkTGt2n.wMWjpxsQTBJLDqPfNy.q83fSxBgcCU(779762))
            Me.columnRepeaterIpAddress = MyBase.Columns(Global.EazyRF_V4.mcXXTcYbfkVqkTGt2n.wMWjpxsQTBJLDqPfNy.q83fSxBgcCU(779806))
            Me.columnParam76 = MyBase.Columns(Global.EazyRF_V4.mcXXTcYbfkVqkTGt2n.wMWjpxsQTBJLDqPfNy.q83fSxBgcCU(779850))
            Me.columnParam77 = MyBase.Columns(Global.EazyRF_V4.mcXXTcYbfkVqkTGt2n.wMWjpxsQTBJLDqPfNy.q83fSxBgcCU(779888))
        End Sub
    End Class
End Class
