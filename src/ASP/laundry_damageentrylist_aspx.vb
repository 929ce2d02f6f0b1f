Imports System.Globalization
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace ASP

    ''' <summary>
    ''' Builds the page's control tree on top of Laundry_DamageEntryList. The Handles clauses and
    ''' BindList in that class work on the fields assigned here: btnSearchDate, btnCounterChange,
    ''' hidFrmDate, hidToDate, rptList, divRpt and infodiv. Renaming a field or ID here breaks that
    ''' code.
    ''' </summary>
    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class laundry_damageentrylist_aspx
        Inherits Global.Laundry_DamageEntryList

        ''' <summary>
        ''' These shared fields are filled by the first page instance constructed, so later requests
        ''' reuse the string resource and the dependency list instead of building them again.
        ''' </summary>
        Private Shared __initialized As Boolean
        ''' <summary>
        ''' Each CreateResourceBasedLiteralControl call reads its markup from this resource by
        ''' offset and length.
        ''' </summary>
        Private Shared __stringResource As Object
        Private Shared __fileDependencies As Object

        <DebuggerNonUserCode()>
        Public Sub New()
            MyBase.New()
            Me.AppRelativeVirtualPath = "~/Laundry/DamageEntryList.aspx"
            ' Only the first instance fills the shared fields. __initialized is set last, so the
            ' resource and the dependency list are already in place when it turns True.
            If Not laundry_damageentrylist_aspx.__initialized Then
                laundry_damageentrylist_aspx.__stringResource = Me.ReadStringResource()
                ' dependencies(7) makes an array of eight entries, indices 0 to 7, and every one
                ' is filled. Adding a file means raising this bound as well.
                Dim dependencies(7) As String
                dependencies(0) = "~/Laundry/DamageEntryList.aspx"
                dependencies(1) = "~/Laundry/LaundyHome.master"
                dependencies(2) = "~/Laundry/LaundyHome.master.vb"
                dependencies(3) = "~/UIComponents/Alerts.ascx"
                dependencies(4) = "~/UIComponents/Alerts.ascx.vb"
                dependencies(5) = "~/UIComponents/ToolBar.ascx"
                dependencies(6) = "~/UIComponents/ToolBar.ascx.vb"
                dependencies(7) = "~/Laundry/DamageEntryList.aspx.vb"
                ' If any of these eight files changes, the page is treated as out of date.
                laundry_damageentrylist_aspx.__fileDependencies = Me.GetWrappedFileDependencies(dependencies)
                laundry_damageentrylist_aspx.__initialized = True
            End If
            ' This runs on every construction, outside the once-only block.
            Me.Server.ScriptTimeout = 30000000
        End Sub

        ''' <summary>
        ''' With auto events off, no method is wired by its name. Page_Load and the click and change
        ''' handlers in the code-behind run only through their Handles clauses.
        ''' </summary>
        Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
            Get
                Return False
            End Get
        End Property

        <DebuggerNonUserCode()>
        Private Sub __BuildControlContent1(ByVal __ctrl As Control)
            ' Fills the master's "head" placeholder with the string resource's first 7815
            ' characters, starting at offset 0.
            Dim parser As IParserAccessor = CType(__ctrl, IParserAccessor)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(0, 7815, True))
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControlbtnCounterChange() As HtmlInputText
            ' A hidden text box used as a change counter. The code-behind's ServerChange fires
            ' only when the posted value differs from the one last rendered, so page script must
            ' write a new value for the list to rebind.
            Dim ctrl As HtmlInputText = New HtmlInputText()
            Me.btnCounterChange = ctrl
            ctrl.TemplateControl = Me
            ctrl.ID = "btnCounterChange"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "display: none;")
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControltxtFRMdate() As HtmlInputText
            ' The From date box. NewCal receives the literal id 'txtFRMdate', so ID and Name must
            ' keep that exact value. BindList parses the value with TryParseExact and
            ' "dd/MM/yyyy", so a day or month typed without its leading zero gives an empty list.
            Dim ctrl As HtmlInputText = New HtmlInputText()
            Me.txtFRMdate = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
            ctrl.ID = "txtFRMdate"
            ctrl.Name = "txtFRMdate"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 70px;" & vbCrLf & "                    margin-left: 5px;")
            CType(ctrl, IAttributeAccessor).SetAttribute("placeholder", "dd/mm/yyyy")
            CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "javascript:NewCal('txtFRMdate','ddmmyyyy')")
            CType(ctrl, IAttributeAccessor).SetAttribute("tabindex", "1")
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "")
            CType(ctrl, IAttributeAccessor).SetAttribute("autocomplete", "off")
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhidFrmDate() As HtmlInputHidden
            ' Holds the From date sent with the last Show. The counter refresh rebinds from this
            ' copy, not from whatever is now typed in txtFRMdate.
            Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
            Me.hidFrmDate = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hidFrmDate"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControltxtTOdate() As HtmlInputText
            ' The To date box, second in tab order after From. The same id and format rules as
            ' txtFRMdate apply. BindList makes this day inclusive by querying up to the following
            ' midnight.
            Dim ctrl As HtmlInputText = New HtmlInputText()
            Me.txtTOdate = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
            ctrl.ID = "txtTOdate"
            ctrl.Name = "txtTOdate"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 70px;" & vbCrLf & "                    margin-left: 5px;")
            CType(ctrl, IAttributeAccessor).SetAttribute("placeholder", "dd/mm/yyyy")
            CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "javascript:NewCal('txtTOdate','ddmmyyyy')")
            CType(ctrl, IAttributeAccessor).SetAttribute("tabindex", "2")
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "")
            CType(ctrl, IAttributeAccessor).SetAttribute("autocomplete", "off")
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhidToDate() As HtmlInputHidden
            ' Holds the To date sent with the last Show, for the same reason as hidFrmDate.
            Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
            Me.hidToDate = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hidToDate"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlbtnSearchDate() As HtmlInputButton
            ' The Show button has type "button", not submit. Its ServerClick handler copies both
            ' typed dates into the hidden fields and then calls BindList. Page_Load registers the
            ' button for async postback, so only UpdatePanel2 refreshes.
            Dim ctrl As HtmlInputButton = New HtmlInputButton()
            Me.btnSearchDate = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "button")
            ctrl.ID = "btnSearchDate"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width:70px")
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "NewButton")
            ctrl.Value = "Show"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlDivResultEntry() As HtmlGenericControl
            ' The date search bar. Its children are added in render order: From label, txtFRMdate,
            ' hidFrmDate, To label, txtTOdate, hidToDate and btnSearchDate, then 296 resource
            ' characters from offset 7815.
            Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
            Me.DivResultEntry = ctrl
            ctrl.TemplateControl = Me
            ctrl.ID = "DivResultEntry"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "margin-top: -36px;position:absolute;  margin-left: 21%;" & vbCrLf & "                width: 45%;")
            Dim parser As IParserAccessor = CType(ctrl, IParserAccessor)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                <span id="""" class=""UserName"" style=""cursor: default; margin-left: 10px; font-size: 12px;" & vbCrLf & "                    padding-right: 5px; font-weight: bold; "">From</span>" & vbCrLf & "                "))
            parser.AddParsedSubObject(Me.__BuildControltxtFRMdate())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
            parser.AddParsedSubObject(Me.__BuildControlhidFrmDate())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                <span id="""" class=""UserName"" style=""cursor: default; margin-left: 10px; font-size: 12px;" & vbCrLf & "                    padding-right: 5px; font-weight: bold; "">To</span>" & vbCrLf & "                "))
            parser.AddParsedSubObject(Me.__BuildControltxtTOdate())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
            parser.AddParsedSubObject(Me.__BuildControlhidToDate())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
            parser.AddParsedSubObject(Me.__BuildControlbtnSearchDate())
            ' The resource offsets follow on without gaps. 0 + 7815 = 7815 here; 7815 + 296 = 8111
            ' for the header template; 8111 + 2255 = 10366 for the results cell; 10366 + 470 =
            ' 10836 for the literal after Table1.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(7815, 296, True))
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control6() As HtmlTableCell
            ' The title cell of Table1. __control4 wraps it in a row and __control3 adds that row,
            ' giving a table of one row and one cell.
            Dim ctrl As HtmlTableCell = New HtmlTableCell("td")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 25%;")
            Dim parser As IParserAccessor = CType(ctrl, IParserAccessor)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                Damage Entry List" & vbCrLf & "                            "))
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control5(ByVal __ctrl As HtmlTableCellCollection)
            __ctrl.Add(Me.__BuildControl__control6())
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control4() As HtmlTableRow
            Dim ctrl As HtmlTableRow = New HtmlTableRow()
            Me.__BuildControl__control5(ctrl.Cells)
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control3(ByVal __ctrl As HtmlTableRowCollection)
            __ctrl.Add(Me.__BuildControl__control4())
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControlTable1() As HtmlTable
            ' Table1 carries the heading text inside the h1 that __control2 opens just before it.
            Dim ctrl As HtmlTable = New HtmlTable()
            Me.Table1 = ctrl
            ctrl.TemplateControl = Me
            ctrl.ID = "Table1"
            Me.__BuildControl__control3(ctrl.Rows)
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control9(ByVal __ctrl As Control)
            ' The header template is 2255 characters of markup from offset 8111, rendered once
            ' before the items.
            Dim parser As IParserAccessor = CType(__ctrl, IParserAccessor)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(8111, 2255, True))
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control11() As DataBoundLiteralControl
            ' Seven static strings and six data-bound strings alternate as static 0, bound 0,
            ' static 1, and so on to bound 5 and static 6. Each bound value therefore lands
            ' between two pieces of row markup. For example, static 5 ends with EditDamageEntry('
            ' and static 6 starts with '), so bound 5 sits between them.
            Dim ctrl As DataBoundLiteralControl = New DataBoundLiteralControl(7, 6)
            ctrl.TemplateControl = Me
            ctrl.SetStaticString(0, vbCrLf & "                                                         <body>" & vbCrLf & "                                                        <tr class=""TableData"">" & vbCrLf & "                                                            <td style=""text-align: left; font-weight: bold;"">" & vbCrLf & "                                                                ")
            ctrl.SetStaticString(1, vbCrLf & "                                                            </td>" & vbCrLf & "                                                            <td style=""text-align: left;width:20% !important;"">" & vbCrLf & "                                                                ")
            ctrl.SetStaticString(2, vbCrLf & vbCrLf & "                                                            </td>" & vbCrLf & "                                                            <td style=""text-align: left;width:10% !important;"">" & vbCrLf & "                                                                ")
            ctrl.SetStaticString(3, vbCrLf & "                                                            </td>" & vbCrLf & "                                                            <td style=""text-align: left;width:10% !important;"">" & vbCrLf & "                                                                ")
            ctrl.SetStaticString(4, vbCrLf & "                                                            </td>" & vbCrLf & "                                                            <td style=""text-align: left; word-wrap:break-word;width:40% !important;"">" & vbCrLf & "                                                                ")
            ctrl.SetStaticString(5, vbCrLf & "                                                            </td>" & vbCrLf & "                                                            <td>" & vbCrLf & "                                                                <img src=""../img/Edit.png"" class=""NewButton"" style=""margin-top: 1px; height: 14px;" & vbCrLf & "                                                                    margin-right: 6px;"" onclick=""EditDamageEntry('")
            ctrl.SetStaticString(6, "');"" />" & vbCrLf & "                                                            </td>" & vbCrLf & "                                                        </tr>" & vbCrLf & vbCrLf & "   <body>" & vbCrLf & "                                                    ")
            ' The bound strings are filled only when the repeater item data-binds, which happens
            ' when BindList calls rptList.DataBind.
            AddHandler ctrl.DataBinding, AddressOf Me.__DataBind__control11
            Return ctrl
        End Function

        ''' <summary>
        ''' Renders one row per entry. The column names must match the SELECT list in BindList.
        ''' Container.DataItem is a DataRowView here, because BindList binds a DataTable.
        ''' </summary>
        Public Sub __DataBind__control11(ByVal sender As Object, ByVal e As EventArgs)
            Dim Container As RepeaterItem
            Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
            ' This control exists only inside the ItemTemplate, so its binding container is always
            ' a RepeaterItem.
            Container = CType(target.BindingContainer, RepeaterItem)
            ' Row numbers count from one: ItemIndex 0 shows 1 and ItemIndex 4 shows 5.
            target.SetDataBoundString(0, Convert.ToString(Container.ItemIndex + 1, CultureInfo.CurrentCulture))
            ' LDD_DDATE cannot be null on a bound row, because the WHERE clause in BindList
            ' compares it with >= and <, and those comparisons exclude NULL dates.
            target.SetDataBoundString(1, New GenFunction().GetDateString(CDate(Container.DataItem("LDD_DDATE")), "dd/MM/yyyy"))
            ' HtmlEncode keeps item names that contain < or & from being read as markup. A DBNull
            ' name becomes an empty string through Convert.ToString.
            target.SetDataBoundString(2, HttpUtility.HtmlEncode(Convert.ToString(Container.DataItem("ITEMNAME"), CultureInfo.CurrentCulture)))
            ' Int rounds toward negative infinity. UpdateDamageEntry accepts decimal quantities,
            ' so a saved 2.7 shows as 2 and -2.5 shows as -3.
            target.SetDataBoundString(3, Convert.ToString(Int(Container.DataItem("LDN_DQTY")), CultureInfo.CurrentCulture))
            ' The remark is HTML-encoded like the item name, and the cell's word-wrap lets long
            ' remarks break inside their 40% column.
            target.SetDataBoundString(4, HttpUtility.HtmlEncode(Convert.ToString(Container.DataItem("LDC_REMARK"), CultureInfo.CurrentCulture)))
            ' The serial number sits inside a single-quoted script string, which is inside a
            ' double-quoted onclick attribute. It is therefore escaped for script first and then
            ' for the attribute.
            target.SetDataBoundString(5, HttpUtility.HtmlAttributeEncode(HttpUtility.JavaScriptStringEncode(Convert.ToString(Container.DataItem("LDN_SLNO"), CultureInfo.CurrentCulture))))
        End Sub

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control10(ByVal __ctrl As Control)
            Dim parser As IParserAccessor = CType(__ctrl, IParserAccessor)
            parser.AddParsedSubObject(Me.__BuildControl__control11())
        End Sub

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control12(ByVal __ctrl As Control)
            Dim parser As IParserAccessor = CType(__ctrl, IParserAccessor)
            ' The footer emits only a closing table tag, so the table it ends has to be opened by
            ' the header template's markup.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                        </table>" & vbCrLf & "                                                    "))
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControlrptList() As Repeater
            ' Visible stays True even when there are no rows. On zero rows, BindList hides the
            ' surrounding divRpt and shows infodiv instead.
            Dim ctrl As Repeater = New Repeater()
            Me.rptList = ctrl
            ctrl.HeaderTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control9))
            ctrl.ItemTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control10))
            ctrl.FooterTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control12))
            ctrl.ID = "rptList"
            ctrl.Visible = True
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControldivRpt() As HtmlGenericControl
            Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
            ' BindList sets this div's display to block when rows come back and to none otherwise.
            Me.divRpt = ctrl
            ctrl.ID = "divRpt"
            Dim parser As IParserAccessor = CType(ctrl, IParserAccessor)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                "))
            parser.AddParsedSubObject(Me.__BuildControlrptList())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            "))
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlinfodiv() As HtmlGenericControl
            ' The div starts visible, so "No Data Found !" shows before the first search. BindList
            ' then always sets its display to the opposite of divRpt's.
            Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
            Me.infodiv = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "cssNoContent")
            ctrl.ID = "infodiv"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "margin-top: 59px; display: block")
            Dim parser As IParserAccessor = CType(ctrl, IParserAccessor)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                No Data Found !"))
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control8() As HtmlTableCell
            ' The results cell holds 470 resource characters from offset 10366, then divRpt and
            ' infodiv, then the markup that closes the elements around them.
            Dim ctrl As HtmlTableCell = New HtmlTableCell("td")
            Dim parser As IParserAccessor = CType(ctrl, IParserAccessor)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(10366, 470, True))
            parser.AddParsedSubObject(Me.__BuildControldivRpt())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            "))
            parser.AddParsedSubObject(Me.__BuildControlinfodiv())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        </div>" & vbCrLf & "                                    </td>" & vbCrLf & "                                </tr>" & vbCrLf & "                            </table>" & vbCrLf & "                            " & vbCrLf & "                        "))
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control7(ByVal __ctrl As HtmlTableCellCollection)
            __ctrl.Add(Me.__BuildControl__control8())
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControlSearchROW() As HtmlTableRow
            ' SearchROW holds the results cell, which __control7 adds from __control8.
            Dim ctrl As HtmlTableRow = New HtmlTableRow()
            Me.SearchROW = ctrl
            ctrl.TemplateControl = Me
            ctrl.ID = "SearchROW"
            Me.__BuildControl__control7(ctrl.Cells)
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control2(ByVal __ctrl As Control)
            ' This is UpdatePanel2's content: the hidden counter, the date bar, the heading table
            ' and the results row. All of it is re-rendered on an async postback from
            ' btnSearchDate or btnCounterChange.
            Dim parser As IParserAccessor = CType(__ctrl, IParserAccessor)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            "))
            parser.AddParsedSubObject(Me.__BuildControlbtnCounterChange())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            "))
            parser.AddParsedSubObject(Me.__BuildControlDivResultEntry())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            <div id=""DivDashBoardOP"" class=""LGShadow"" style=""width: 99%; "">" & vbCrLf & "                <h1>" & vbCrLf & "                    "))
            parser.AddParsedSubObject(Me.__BuildControlTable1())
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(10836, 595, True))
            parser.AddParsedSubObject(Me.__BuildControlSearchROW())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                </table> " & vbCrLf & "            </div>" & vbCrLf & "            </div>" & vbCrLf & "        "))
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControlUpdatePanel2() As UpdatePanel
            ' Only this panel's content is refreshed on the async postbacks registered in
            ' Page_Load.
            Dim ctrl As UpdatePanel = New UpdatePanel()
            Me.UpdatePanel2 = ctrl
            ctrl.TemplateControl = Me
            ctrl.ContentTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control2))
            ctrl.ID = "UpdatePanel2"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Sub __BuildControlContent2(ByVal __ctrl As Control)
            Dim parser As IParserAccessor = CType(__ctrl, IParserAccessor)
            ' divLoadStatus starts hidden and sits outside UpdatePanel2, so a partial refresh
            ' never re-renders it.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "   " & vbCrLf & "    <div id=""divLoadStatus"" class=""divLoadStatus"" style=""display: none;"">" & vbCrLf & "        Refreshing....</div>" & vbCrLf & vbCrLf & "    " & vbCrLf & "  "))
            parser.AddParsedSubObject(Me.__BuildControlUpdatePanel2())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf))
        End Sub

        <DebuggerNonUserCode()>
        Private Sub __BuildControlTree(ByVal __ctrl As laundry_damageentrylist_aspx)
            ' With event validation off, posted values and postback events are not checked against
            ' what was rendered.
            __ctrl.Title = ""
            ' The content names "head" and "ContentPlaceHolder1" below must match
            ' ContentPlaceHolder IDs in this master page.
            __ctrl.MasterPageFile = "~/Laundry/LaundyHome.master"
            __ctrl.EnableEventValidation = False
            ' Culture is set up before any content template is added or any control is created.
            Me.InitializeCulture()
            Me.AddContentTemplate("head", New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControlContent1)))
            Me.AddContentTemplate("ContentPlaceHolder1", New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControlContent2)))
            Dim parser As IParserAccessor = CType(__ctrl, IParserAccessor)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf))
            parser.AddParsedSubObject(New LiteralControl(vbCrLf))
        End Sub

        <DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            ' The resource pointer is set before __BuildControlTree runs, because
            ' CreateResourceBasedLiteralControl reads through it while the tree is built.
            Me.SetStringResourcePointer(laundry_damageentrylist_aspx.__stringResource, 0)
            Me.__BuildControlTree(Me)
            Me.AddWrappedFileDependencies(laundry_damageentrylist_aspx.__fileDependencies)
            ' Turns on request validation for values read from Request later in this request.
            Me.Request.ValidateInput()
        End Sub

        <DebuggerNonUserCode()>
        Public Overrides Function GetTypeHashCode() As Integer
            Return 543653999
        End Function

        <DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(ByVal context As HttpContext)
            ' Adds nothing beyond the base class's handling of the request.
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
