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
    
    <Global.System.Serializable(),  _
     Global.System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedTableSchema")>  _
    Partial Public Class AppareilDtDataTable
        Inherits Global.System.Data.TypedTableBase(Of AppareilDtRow)
        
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
    
End Class
