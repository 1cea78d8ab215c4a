Option Strict On
Option Explicit On

Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace ASP
    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class emr_pastpersonalhistory_aspx
        Inherits Global.EMR_PastPersonalHistory
        Implements System.Web.SessionState.IRequiresSessionState

        Private Shared __initialized As Boolean
        Private Shared __stringResource As Object
        Private Shared __fileDependencies As Object

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Sub New()
            MyBase.New()
            Me.AppRelativeVirtualPath = "~/EMR/PastPersonalHistory.aspx"
            If Not __initialized Then
                __stringResource = Me.ReadStringResource()
                Dim dependencies(1) As String
                dependencies(0) = "~/EMR/PastPersonalHistory.aspx"
                dependencies(1) = "~/EMR/PastPersonalHistory.aspx.vb"
                __fileDependencies = GetWrappedFileDependencies(dependencies)
                __initialized = True
            End If
            Server.ScriptTimeout = 30000000
        End Sub

        Protected Overrides ReadOnly Property SupportAutoEvents As Boolean
            Get
                Return False
            End Get
        End Property

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlScriptManager1() As ScriptManager
            Dim ctrl As ScriptManager = New ScriptManager()
            ScriptManager1 = ctrl
            ctrl.ID = "ScriptManager1"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control2(ByVal __ctrl As Control)
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                <div class=""divLoadStatus"" style=""top: 4px"">" & vbCrLf & "                    Working...Please Wait..." & vbCrLf & "                </div>" & vbCrLf & "            "))
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControldivLoadMessage() As UpdateProgress
            Dim ctrl As UpdateProgress = New UpdateProgress()
            divLoadMessage = ctrl
            ctrl.ProgressTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control2))
            ctrl.ID = "divLoadMessage"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlhdnChanged() As HtmlInputHidden
            Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
            hdnChanged = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hdnChanged"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControltxtOccupation() As HtmlInputText
            Dim ctrl As HtmlInputText = New HtmlInputText()
            txtOccupation = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
            ctrl.Name = "txtOccupation"
            CType(ctrl, IAttributeAccessor).SetAttribute("autofocus", "")
            ctrl.ID = "txtOccupation"
            ctrl.MaxLength = 30
            CType(ctrl, IAttributeAccessor).SetAttribute("autocomplete", "off")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 30%")
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlhidOccupationCode() As HtmlInputHidden
            Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
            hidOccupationCode = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hidOccupationCode"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControldpMStatus() As DropDownList
            Dim ctrl As DropDownList = New DropDownList()
            dpMStatus = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "dpMStatus"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlhidMaritalCode() As HtmlInputHidden
            Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
            hidMaritalCode = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hidMaritalCode"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControltxtSons() As HtmlInputText
            Dim ctrl As HtmlInputText = New HtmlInputText()
            txtSons = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
            ctrl.Name = "txtSons"
            ctrl.ID = "txtSons"
            CType(ctrl, IAttributeAccessor).SetAttribute("placeholder", "0")
            CType(ctrl, IAttributeAccessor).SetAttribute("onkeypress", " return NumbersOnly(event)")
            ctrl.MaxLength = 2
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 20px; float: left")
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControltxtNoDaughters() As HtmlInputText
            Dim ctrl As HtmlInputText = New HtmlInputText()
            txtNoDaughters = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
            ctrl.Name = "txtNoDaughters"
            ctrl.ID = "txtNoDaughters"
            ctrl.MaxLength = 2
            CType(ctrl, IAttributeAccessor).SetAttribute("placeholder", "0")
            CType(ctrl, IAttributeAccessor).SetAttribute("onkeypress", " return NumbersOnly(event)")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 20px; float: left")
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControltxthEducation() As HtmlInputText
            Dim ctrl As HtmlInputText = New HtmlInputText()
            txthEducation = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
            ctrl.Name = "txthEducation"
            ctrl.ID = "txthEducation"
            ctrl.MaxLength = 148
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 30%")
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control5() As HtmlTableCell
            Dim ctrl As HtmlTableCell = New HtmlTableCell("td")
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "style1")
            ctrl.NoWrap = True
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            Obstetric (No of Pregnancy)" & vbCrLf & "                        "))
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControltxtNoPregnacy() As HtmlInputText
            Dim ctrl As HtmlInputText = New HtmlInputText()
            txtNoPregnacy = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
            ctrl.Name = "txtNoPregnacy"
            ctrl.ID = "txtNoPregnacy"
            ctrl.MaxLength = 2
            CType(ctrl, IAttributeAccessor).SetAttribute("onkeypress", " return NumbersOnly(event)")
            CType(ctrl, IAttributeAccessor).SetAttribute("placeholder", "0")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 20px; float: left")
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control6() As HtmlTableCell
            Dim ctrl As HtmlTableCell = New HtmlTableCell("td")
            ctrl.NoWrap = True
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "TableData FS11")
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            <span class=""TableData FS11 NoPad"">" & vbCrLf & "                                "))
            parser.AddParsedSubObject(__BuildControltxtNoPregnacy())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            </span>" & vbCrLf & "                        "))
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control7() As HtmlTableCell
            Dim ctrl As HtmlTableCell = New HtmlTableCell("td")
            ctrl.NoWrap = True
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "TableData FS11")
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            &nbsp;" & vbCrLf & "                        "))
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control8() As HtmlTableCell
            Dim ctrl As HtmlTableCell = New HtmlTableCell("td")
            ctrl.NoWrap = True
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "TableData FS11")
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            &nbsp;" & vbCrLf & "                        "))
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control9() As HtmlTableCell
            Dim ctrl As HtmlTableCell = New HtmlTableCell("td")
            ctrl.NoWrap = True
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "TableData FS11")
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            &nbsp;" & vbCrLf & "                        "))
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control4(ByVal __ctrl As HtmlTableCellCollection)
            Dim cell1 As HtmlTableCell = __BuildControl__control5()
            __ctrl.Add(cell1)
            Dim cell2 As HtmlTableCell = __BuildControl__control6()
            __ctrl.Add(cell2)
            Dim cell3 As HtmlTableCell = __BuildControl__control7()
            __ctrl.Add(cell3)
            Dim cell4 As HtmlTableCell = __BuildControl__control8()
            __ctrl.Add(cell4)
            Dim cell5 As HtmlTableCell = __BuildControl__control9()
            __ctrl.Add(cell5)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControltrObstetric() As HtmlTableRow
            Dim ctrl As HtmlTableRow = New HtmlTableRow()
            trObstetric = ctrl
            ctrl.TemplateControl = Me
            ctrl.ID = "trObstetric"
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "MedTR")
            __BuildControl__control4(ctrl.Cells)
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control11() As ListItem
            Dim item As ListItem = New ListItem()
            item.Text = "Below Average"
            item.Value = "1"
            Return item
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control12() As ListItem
            Dim item As ListItem = New ListItem()
            item.Text = "Average"
            item.Value = "2"
            Return item
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control13() As ListItem
            Dim item As ListItem = New ListItem()
            item.Text = "Satisfactory"
            item.Value = "3"
            Return item
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control14() As ListItem
            Dim item As ListItem = New ListItem()
            item.Text = "Good"
            item.Value = "4"
            Return item
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control15() As ListItem
            Dim item As ListItem = New ListItem()
            item.Text = "Excellent"
            item.Value = "5"
            Return item
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control10(ByVal __ctrl As ListItemCollection)
            Dim item1 As ListItem = __BuildControl__control11()
            __ctrl.Add(item1)
            Dim item2 As ListItem = __BuildControl__control12()
            __ctrl.Add(item2)
            Dim item3 As ListItem = __BuildControl__control13()
            __ctrl.Add(item3)
            Dim item4 As ListItem = __BuildControl__control14()
            __ctrl.Add(item4)
            Dim item5 As ListItem = __BuildControl__control15()
            __ctrl.Add(item5)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlrdbPhysical() As RadioButtonList
            Dim ctrl As RadioButtonList = New RadioButtonList()
            rdbPhysical = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "rdbPhysical"
            ctrl.RepeatDirection = RepeatDirection.Horizontal
            ctrl.CssClass = "radio"
            __BuildControl__control10(ctrl.Items)
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control17() As ListItem
            Dim item As ListItem = New ListItem()
            item.Text = "Below Average"
            item.Value = "1"
            Return item
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control18() As ListItem
            Dim item As ListItem = New ListItem()
            item.Text = "Average"
            item.Value = "2"
            Return item
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control19() As ListItem
            Dim item As ListItem = New ListItem()
            item.Text = "Satisfactory"
            item.Value = "3"
            Return item
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control20() As ListItem
            Dim item As ListItem = New ListItem()
            item.Text = "Good"
            item.Value = "4"
            Return item
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control21() As ListItem
            Dim item As ListItem = New ListItem()
            item.Text = "Excellent"
            item.Value = "5"
            Return item
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control16(ByVal __ctrl As ListItemCollection)
            Dim item1 As ListItem = __BuildControl__control17()
            __ctrl.Add(item1)
            Dim item2 As ListItem = __BuildControl__control18()
            __ctrl.Add(item2)
            Dim item3 As ListItem = __BuildControl__control19()
            __ctrl.Add(item3)
            Dim item4 As ListItem = __BuildControl__control20()
            __ctrl.Add(item4)
            Dim item5 As ListItem = __BuildControl__control21()
            __ctrl.Add(item5)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlrdbPsycology() As RadioButtonList
            Dim ctrl As RadioButtonList = New RadioButtonList()
            rdbPsycology = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "rdbPsycology"
            ctrl.RepeatDirection = RepeatDirection.Horizontal
            ctrl.CssClass = "radio"
            __BuildControl__control16(ctrl.Items)
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control23() As ListItem
            Dim item As ListItem = New ListItem()
            item.Text = "Below Average"
            item.Value = "1"
            Return item
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control24() As ListItem
            Dim item As ListItem = New ListItem()
            item.Text = "Average"
            item.Value = "2"
            Return item
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control25() As ListItem
            Dim item As ListItem = New ListItem()
            item.Text = "Satisfactory"
            item.Value = "3"
            Return item
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control26() As ListItem
            Dim item As ListItem = New ListItem()
            item.Text = "Good"
            item.Value = "4"
            Return item
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control27() As ListItem
            Dim item As ListItem = New ListItem()
            item.Text = "Excellent"
            item.Value = "5"
            Return item
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control22(ByVal __ctrl As ListItemCollection)
            Dim item1 As ListItem = __BuildControl__control23()
            __ctrl.Add(item1)
            Dim item2 As ListItem = __BuildControl__control24()
            __ctrl.Add(item2)
            Dim item3 As ListItem = __BuildControl__control25()
            __ctrl.Add(item3)
            Dim item4 As ListItem = __BuildControl__control26()
            __ctrl.Add(item4)
            Dim item5 As ListItem = __BuildControl__control27()
            __ctrl.Add(item5)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlrdbSex() As RadioButtonList
            Dim ctrl As RadioButtonList = New RadioButtonList()
            rdbSex = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "rdbSex"
            ctrl.RepeatDirection = RepeatDirection.Horizontal
            ctrl.CssClass = "radio"
            __BuildControl__control22(ctrl.Items)
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControltxtNotesOnPersonal() As HtmlTextArea
            Dim ctrl As HtmlTextArea = New HtmlTextArea()
            txtNotesOnPersonal = ctrl
            ctrl.TemplateControl = Me
            ctrl.Name = "txtNotesOnPersonal"
            ctrl.ID = "txtNotesOnPersonal"
            CType(ctrl, IAttributeAccessor).SetAttribute("maxlength", "450")
            ctrl.Rows = 4
            CType(ctrl, IAttributeAccessor).SetAttribute("spellcheck", "false")
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "Dictionary")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 630px; max-width: 630px;margin-top: 5px;" & vbCrLf & "                                            max-height: 100px;")
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControltxtPastHistory() As HtmlTextArea
            Dim ctrl As HtmlTextArea = New HtmlTextArea()
            txtPastHistory = ctrl
            ctrl.TemplateControl = Me
            ctrl.Name = ""
            ctrl.ID = "txtPastHistory"
            CType(ctrl, IAttributeAccessor).SetAttribute("maxlength", "450")
            ctrl.Rows = 4
            CType(ctrl, IAttributeAccessor).SetAttribute("spellcheck", "false")
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "Dictionary")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 630px; max-width: 630px; max-height: 100px;margin-top: 5px;")
            CType(ctrl, IAttributeAccessor).SetAttribute("readonly", "readonly")
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlbtSave() As Button
            Dim ctrl As Button = New Button()
            btSave = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "btSave"
            ctrl.CssClass = "NewButton"
            ctrl.Text = "Save & Continue [Alt+S]"
            CType(ctrl, IAttributeAccessor).SetAttribute("Style", "height: 30px; width:150px;")
            ctrl.UseSubmitBehavior = False
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlhidMode() As HtmlInputHidden
            Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
            hidMode = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hidMode"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control3(ByVal __ctrl As Control)
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(0, 634, True))
            parser.AddParsedSubObject(__BuildControlhdnChanged())
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(634, 979, True))
            parser.AddParsedSubObject(__BuildControltxtOccupation())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
            parser.AddParsedSubObject(__BuildControlhidOccupationCode())
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(1613, 734, True))
            parser.AddParsedSubObject(__BuildControldpMStatus())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            " & vbCrLf & "                            "))
            parser.AddParsedSubObject(__BuildControlhidMaritalCode())
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(2347, 758, True))
            parser.AddParsedSubObject(__BuildControltxtSons())
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(3105, 753, True))
            parser.AddParsedSubObject(__BuildControltxtNoDaughters())
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(3858, 783, True))
            parser.AddParsedSubObject(__BuildControltxthEducation())
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(4641, 507, True))
            parser.AddParsedSubObject(__BuildControltrObstetric())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    <tr class=""MedTR"">" & vbCrLf & "                        <td class=""style1"" nowrap="""">" & vbCrLf & "                            Physical Strength" & vbCrLf & "                        </td>" & vbCrLf & "                        <td nowrap="""" >" & vbCrLf & "                            "))
            parser.AddParsedSubObject(__BuildControlrdbPhysical())
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(5148, 727, True))
            parser.AddParsedSubObject(__BuildControlrdbPsycology())
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(5875, 720, True))
            parser.AddParsedSubObject(__BuildControlrdbSex())
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(6595, 1146, True))
            parser.AddParsedSubObject(__BuildControltxtNotesOnPersonal())
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(7741, 828, True))
            parser.AddParsedSubObject(__BuildControltxtPastHistory())
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(8569, 861, True))
            parser.AddParsedSubObject(__BuildControlbtSave())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        "))
            parser.AddParsedSubObject(__BuildControlhidMode())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    </div>" & vbCrLf & "                        "))
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlUpdatePanel1() As UpdatePanel
            Dim ctrl As UpdatePanel = New UpdatePanel()
            UpdatePanel1 = ctrl
            ctrl.ContentTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control3))
            ctrl.ID = "UpdatePanel1"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlform1() As HtmlForm
            Dim ctrl As HtmlForm = New HtmlForm()
            form1 = ctrl
            ctrl.ID = "form1"
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        "))
            parser.AddParsedSubObject(__BuildControlScriptManager1())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        "))
            parser.AddParsedSubObject(__BuildControldivLoadMessage())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        "))
            parser.AddParsedSubObject(__BuildControlUpdatePanel1())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControlTree(ByVal __ctrl As emr_pastpersonalhistory_aspx)
            InitializeCulture()
            Dim form As HtmlForm = __BuildControlform1()
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(form)
            __ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf __Render__control1))
        End Sub

        Private Sub __Render__control1(ByVal __w As HtmlTextWriter, ByVal parameterContainer As Control)
            Me.WriteUTF8ResourceString(__w, 9430, 9185, True)
            __w.Write(Server.HtmlEncode(Request("Popup")))
            Me.WriteUTF8ResourceString(__w, 18615, 1470, True)
            parameterContainer.Controls(0).RenderControl(__w)
            __w.Write(vbCrLf & "</body>" & vbCrLf & "</html>" & vbCrLf)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            Me.SetStringResourcePointer(__stringResource, 0)
            __BuildControlTree(Me)
            AddWrappedFileDependencies(__fileDependencies)
            Request.ValidateInput()
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overrides Function GetTypeHashCode() As Integer
            Return 144747534
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
