' Builds and renders the control tree for the admission requisition page; the inherited
' IP_AdmissionRequisition class holds the page's other code. FrameworkInitialize points the page
' at a shared string resource and then calls __BuildControlTree, which assembles the head and the
' form. Each __BuildControl function creates one control, stores it in its matching field where
' one exists, and hands it to its parent through IParserAccessor.AddParsedSubObject. Large static
' markup comes from slices of the string resource, each given by offset and length, and the slices
' used across the head renderer and the templates run back to back from 0 to 8770. The form holds
' a ScriptManager, an UpdateProgress and a conditionally refreshed UpdatePanel, whose content
' template lists requests in a Repeater alongside filter radios, a remarks box and save controls.
Imports System.Globalization
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace ASP

    ''' <summary>
    ''' The control fields assigned below, such as rdoAll and rptAdmissionRqstn, are not declared in
    ''' this class, so they come from the base type, which can reach the built controls through
    ''' them.
    ''' </summary>
    Public Class ip_admissionrequisition_aspx
        Inherits Global.IP_AdmissionRequisition

        ''' <summary>
        ''' Set by the first constructor call; because it is Shared, later page instances reuse the
        ''' resource and dependency objects instead of reading them again.
        ''' </summary>
        Private Shared __initialized As Boolean
        ''' <summary>
        ''' Holds the page's static markup text; FrameworkInitialize registers it so every
        ''' CreateResourceBasedLiteralControl and WriteUTF8ResourceString call can read slices of it
        ''' by offset and length.
        ''' </summary>
        Private Shared __stringResource As Object
        ''' <summary>
        ''' Wrapped form of the .aspx and .aspx.vb paths, added to the response's file dependencies
        ''' in FrameworkInitialize on every request.
        ''' </summary>
        Private Shared __fileDependencies As Object

        <DebuggerNonUserCode()>
        Public Sub New()
            ' Set on every instance, outside the shared check, so each page object knows its own
            ' virtual path even when the shared setup is skipped.
            Me.AppRelativeVirtualPath = "~/IP/AdmissionRequisition.aspx"
            If Not __initialized Then
                __stringResource = Me.ReadStringResource()
                ' In VB, Dim dependencies(1) gives an upper bound of 1, which means exactly the
                ' two slots filled below.
                Dim dependencies(1) As String
                dependencies(0) = "~/IP/AdmissionRequisition.aspx"
                dependencies(1) = "~/IP/AdmissionRequisition.aspx.vb"
                __fileDependencies = Me.GetWrappedFileDependencies(dependencies)
                __initialized = True
            End If
        End Sub

        ''' <summary>
        ''' Returning False turns off automatic wiring of Page_Load-style methods by name, so
        ''' handlers in the base class run only if they use Handles clauses or AddHandler.
        ''' </summary>
        Protected Overrides ReadOnly Property SupportAutoEvents As Boolean
            Get
                Return False
            End Get
        End Property

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control3() As HtmlMeta
            Dim meta As New HtmlMeta()
            ' These viewport settings fix the scale at 1.0 and forbid user zoom in mobile
            ' browsers.
            meta.Content = "width=device-width, initial-scale=1.0, maximum-scale=1.0, user-scalable=0"
            meta.Name = "viewport"
            Return meta
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control4() As HtmlTitle
            Dim pageTitle As New HtmlTitle()
            Dim parser As IParserAccessor = pageTitle
            parser.AddParsedSubObject(New LiteralControl("IP - Easy to Use Web EMR for your clinical requirements."))
            Return pageTitle
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control5() As HtmlLink
            Dim link As New HtmlLink()
            ' HtmlLink has no Rel property, so rel goes in through IAttributeAccessor and is
            ' rendered exactly as written.
            DirectCast(link, IAttributeAccessor).SetAttribute("rel", "shortcut icon")
            ' The ../ prefix is relative to the page's folder ~/IP/, so the icon is fetched from
            ' the Img folder at the application root; the stylesheet links below resolve the same
            ' way.
            link.Href = "../Img/favicon.ico"
            Return link
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control6() As HtmlLink
            Dim link As New HtmlLink()
            link.Href = "../css/FDStyle.css"
            DirectCast(link, IAttributeAccessor).SetAttribute("rel", "stylesheet")
            DirectCast(link, IAttributeAccessor).SetAttribute("type", "text/css")
            Return link
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control7() As HtmlLink
            Dim link As New HtmlLink()
            link.Href = "../css/EMRStyle.css"
            DirectCast(link, IAttributeAccessor).SetAttribute("rel", "stylesheet")
            DirectCast(link, IAttributeAccessor).SetAttribute("type", "text/css")
            Return link
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control8() As HtmlLink
            Dim link As New HtmlLink()
            link.Href = "../jqueryui/css/cupertino/jquery-ui-1.10.0.custom.css"
            DirectCast(link, IAttributeAccessor).SetAttribute("rel", "stylesheet")
            Return link
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control9() As HtmlLink
            Dim link As New HtmlLink()
            link.Href = "../CSS/LaundryStyle.css"
            DirectCast(link, IAttributeAccessor).SetAttribute("rel", "stylesheet")
            DirectCast(link, IAttributeAccessor).SetAttribute("type", "text/css")
            Return link
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control10() As HtmlLink
            Dim link As New HtmlLink()
            link.Href = "../CSS/jquery-DT-pagination.css"
            DirectCast(link, IAttributeAccessor).SetAttribute("rel", "stylesheet")
            DirectCast(link, IAttributeAccessor).SetAttribute("type", "text/css")
            Return link
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control2() As HtmlHead
            ' The order of the eight AddParsedSubObject calls below fixes the child indexes 0 to 7
            ' that __Render__control2 uses. Inserting or reordering a head child shifts those
            ' indexes and puts the wrong element between the resource slices.
            Dim head As New HtmlHead("head")
            Dim meta As HtmlMeta = __BuildControl__control3()
            Dim parser As IParserAccessor = head
            parser.AddParsedSubObject(meta)
            Dim pageTitle As HtmlTitle = __BuildControl__control4()
            parser.AddParsedSubObject(pageTitle)
            Dim iconLink As HtmlLink = __BuildControl__control5()
            parser.AddParsedSubObject(iconLink)
            Dim fdStyleLink As HtmlLink = __BuildControl__control6()
            parser.AddParsedSubObject(fdStyleLink)
            Dim emrStyleLink As HtmlLink = __BuildControl__control7()
            parser.AddParsedSubObject(emrStyleLink)
            Dim jqueryUiLink As HtmlLink = __BuildControl__control8()
            parser.AddParsedSubObject(jqueryUiLink)
            Dim laundryStyleLink As HtmlLink = __BuildControl__control9()
            parser.AddParsedSubObject(laundryStyleLink)
            Dim paginationLink As HtmlLink = __BuildControl__control10()
            parser.AddParsedSubObject(paginationLink)
            ' Replacing the default rendering with a delegate lets the head interleave its child
            ' controls with static resource text, instead of rendering only the children.
            head.SetRenderMethodDelegate(New RenderMethod(AddressOf __Render__control2))
            Return head
        End Function

        ''' <summary>
        ''' Indexes map to the children added in __BuildControl__control2: 0 viewport meta, 1 title,
        ''' 2 icon, 3 FDStyle, 4 EMRStyle, 5 jQuery UI stylesheet, 6 LaundryStyle, 7 pagination
        ''' stylesheet.
        ''' </summary>
        Private Sub __Render__control2(ByVal __w As HtmlTextWriter, ByVal parameterContainer As Control)
            parameterContainer.Controls(0).RenderControl(__w)
            parameterContainer.Controls(1).RenderControl(__w)
            parameterContainer.Controls(2).RenderControl(__w)
            parameterContainer.Controls(3).RenderControl(__w)
            parameterContainer.Controls(4).RenderControl(__w)
            parameterContainer.Controls(5).RenderControl(__w)
            ' Each slice is given as offset then length, and each starts where the previous one
            ' ended: 0 plus 349 gives 349, 349 plus 373 gives 722, and 722 plus 2074 gives 2796.
            Me.WriteUTF8ResourceString(__w, 0, 349, True)
            parameterContainer.Controls(6).RenderControl(__w)
            Me.WriteUTF8ResourceString(__w, 349, 373, True)
            parameterContainer.Controls(7).RenderControl(__w)
            Me.WriteUTF8ResourceString(__w, 722, 2074, True)
            ' The button's client ID is written into the middle of the head's resource text, so
            ' script there can address the hidden BtnLoadData element. This relies on the
            ' BtnLoadData field already holding the button, and it is assigned when UpdatePanel1's
            ' content template is built.
            __w.Write(BtnLoadData.ClientID)
            ' 2796 plus 835 ends at 3631, exactly where the repeater header slice in
            ' __BuildControl__control13 begins.
            Me.WriteUTF8ResourceString(__w, 2796, 835, True)
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControlScriptManger1() As ScriptManager
            Dim manager As New ScriptManager()
            ' A builder with a matching field stores the new control there, which is how the base
            ' class gets at the live instance. Builders for repeater-row controls have no such
            ' field because each row makes its own copy.
            ScriptManger1 = manager
            manager.ID = "ScriptManger1"
            Return manager
        End Function

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control11(ByVal ctrl As Control)
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    <div class=""divLoadStatus"">" & vbCrLf & "                        Processing.. Please Wait...</div>" & vbCrLf & "                "))
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControlUpdateProgess1() As UpdateProgress
            Dim progress As New UpdateProgress()
            UpdateProgess1 = progress
            ' The template builder defers creation: __BuildControl__control11 runs only when the
            ' UpdateProgress instantiates its template.
            progress.ProgressTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control11))
            ' No AssociatedUpdatePanelID is set, so the progress text shows during any
            ' asynchronous postback on the page, including those raised by both UpdatePanel1
            ' triggers.
            progress.ID = "UpdateProgess1"
            Return progress
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlrdoAll() As HtmlInputRadioButton
            Dim radio As New HtmlInputRadioButton()
            rdoAll = radio
            radio.TemplateControl = Me
            ' All three radios share the name radio, so the browser keeps them in one group where
            ' checking one clears the others; rdoAll starts checked, which makes All the default
            ' choice.
            radio.Name = "radio"
            DirectCast(radio, IAttributeAccessor).SetAttribute("type", "radio")
            radio.ID = "rdoAll"
            DirectCast(radio, IAttributeAccessor).SetAttribute("class", "radioClass")
            radio.Value = "All"
            radio.Checked = True
            ' Every radio calls the same client function on click, so a change of choice is
            ' handled in browser script rather than by a server event.
            DirectCast(radio, IAttributeAccessor).SetAttribute("onclick", "callCorrespondingFun();")
            Return radio
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlrdoAdmissionRqst() As HtmlInputRadioButton
            Dim radio As New HtmlInputRadioButton()
            rdoAdmissionRqst = radio
            radio.TemplateControl = Me
            radio.Name = "radio"
            DirectCast(radio, IAttributeAccessor).SetAttribute("type", "radio")
            radio.ID = "rdoAdmissionRqst"
            ' The posted value Appointment differs from the Admission Request label shown beside
            ' it, so code comparing values must test for Appointment.
            radio.Value = "Appointment"
            DirectCast(radio, IAttributeAccessor).SetAttribute("class", "radioClass")
            DirectCast(radio, IAttributeAccessor).SetAttribute("onclick", "callCorrespondingFun();")
            Return radio
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlrdoOBRqst() As HtmlInputRadioButton
            Dim radio As New HtmlInputRadioButton()
            rdoOBRqst = radio
            radio.TemplateControl = Me
            radio.Name = "radio"
            DirectCast(radio, IAttributeAccessor).SetAttribute("type", "radio")
            DirectCast(radio, IAttributeAccessor).SetAttribute("class", "radioClass")
            radio.ID = "rdoOBRqst"
            ' Likewise, the value Visit belongs to the radio labelled OB Request.
            radio.Value = "Visit"
            DirectCast(radio, IAttributeAccessor).SetAttribute("onclick", "callCorrespondingFun();")
            Return radio
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhfcurrentdate() As HiddenField
            Dim hidden As New HiddenField()
            hfcurrentdate = hidden
            hidden.TemplateControl = Me
            ' No initial Value is set here, so the field posts an empty string until something
            ' assigns it.
            hidden.ID = "hfcurrentdate"
            Return hidden
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlBtnLoadData() As HtmlInputButton
            Dim button As New HtmlInputButton()
            BtnLoadData = button
            button.TemplateControl = Me
            DirectCast(button, IAttributeAccessor).SetAttribute("type", "button")
            button.ID = "BtnLoadData"
            ' With display:none the user never sees this button. Its ServerClick is registered in
            ' __BuildControl__control23 as an asynchronous trigger of UpdatePanel1.
            DirectCast(button, IAttributeAccessor).SetAttribute("style", "display: none;")
            Return button
        End Function

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control13(ByVal ctrl As Control)
            Dim parser As IParserAccessor = ctrl
            ' The header slice runs from 3631 for 2002 characters, ending at 5633, where the item
            ' template's closing slice begins.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(3631, 2002, True))
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control15() As DataBoundLiteralControl
            ' The arguments are the counts of static and bound strings. Seven static pieces
            ' interleave with six bound values as static0, bound0, static1 and so on up to bound5,
            ' static6. Each bound value therefore lands in its own cell, and static6 opens the
            ' centred cell that holds the checkbox and hidden fields.
            Dim literal As New DataBoundLiteralControl(7, 6)
            literal.TemplateControl = Me
            literal.SetStaticString(0, vbCrLf & "                                                <body>" & vbCrLf & "                                                    <tr class=""ClassReqRow"">" & vbCrLf & "                                                        <td style=""width: 10%;"">" & vbCrLf & "                                                            ")
            literal.SetStaticString(1, vbCrLf & "                                                        </td>" & vbCrLf & "                                                        <td style=""width: 10%;"">" & vbCrLf & "                                                            ")
            literal.SetStaticString(2, vbCrLf & "                                                        </td>" & vbCrLf & "                                                        <td style=""width: 10%;"">" & vbCrLf & "                                                            ")
            literal.SetStaticString(3, vbCrLf & "                                                        </td>" & vbCrLf & "                                                        <td style=""width: 10%;"">" & vbCrLf & "                                                            ")
            literal.SetStaticString(4, vbCrLf & "                                                        </td>" & vbCrLf & "                                                        <td style=""width: 10%;"">" & vbCrLf & "                                                            ")
            literal.SetStaticString(5, vbCrLf & "                                                        </td>" & vbCrLf & "                                                        <td style=""width: 10%;"">" & vbCrLf & "                                                            ")
            literal.SetStaticString(6, vbCrLf & "                                                        </td>" & vbCrLf & "                                                        <td style=""width: 10%; text-align: center;"">" & vbCrLf & "                                                            ")
            AddHandler literal.DataBinding, AddressOf __DataBind__control15
            Return literal
        End Function

        ''' <summary>
        ''' Runs when each RepeaterItem data-binds; BindingContainer is that item, so DataItem is
        ''' the row being bound.
        ''' </summary>
        Public Sub __DataBind__control15(ByVal sender As Object, ByVal e As EventArgs)
            Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
            Dim container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            ' Each value is read through the item's default indexer by column name and converted
            ' to text with the current culture, so dates follow the request culture's format. It
            ' is then HTML-encoded so characters such as < in a name appear as text. A Nothing or
            ' DBNull value becomes an empty string.
            target.SetDataBoundString(0, HttpUtility.HtmlEncode(Convert.ToString(container.DataItem("VRD_DATE"), CultureInfo.CurrentCulture)))
            target.SetDataBoundString(1, HttpUtility.HtmlEncode(Convert.ToString(container.DataItem("PT_NO"), CultureInfo.CurrentCulture)))
            target.SetDataBoundString(2, HttpUtility.HtmlEncode(Convert.ToString(container.DataItem("PTC_PTNAME"), CultureInfo.CurrentCulture)))
            target.SetDataBoundString(3, HttpUtility.HtmlEncode(Convert.ToString(container.DataItem("RefferedTo"), CultureInfo.CurrentCulture)))
            target.SetDataBoundString(4, HttpUtility.HtmlEncode(Convert.ToString(container.DataItem("RefferedBy"), CultureInfo.CurrentCulture)))
            ' Index 5 is the last of the six bound slots declared in the constructor; adding a
            ' seventh column means raising both counts there.
            target.SetDataBoundString(5, HttpUtility.HtmlEncode(Convert.ToString(container.DataItem("VRD_VISITDATE"), CultureInfo.CurrentCulture)))
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control16() As HtmlInputCheckBox
            Dim checkBox As New HtmlInputCheckBox()
            checkBox.TemplateControl = Me
            DirectCast(checkBox, IAttributeAccessor).SetAttribute("type", "checkbox")
            ' Every repeater row builds its own checkbox. RepeaterItem is a naming container, so
            ' each copy gets a distinct client ID, and server code has to find it per item with
            ' FindControl.
            checkBox.ID = "chkReqClose"
            Return checkBox
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control17() As HiddenField
            Dim hidden As New HiddenField()
            hidden.TemplateControl = Me
            hidden.ID = "hidremark"
            AddHandler hidden.DataBinding, AddressOf __DataBinding__control17
            Return hidden
        End Function

        Public Sub __DataBinding__control17(ByVal sender As Object, ByVal e As EventArgs)
            Dim target As HiddenField = CType(sender, HiddenField)
            Dim container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            ' Me.Eval resolves against the page's current data-binding item, which during this
            ' handler is the row being bound; Eval throws if the row has no VRC_REMARKS field.
            target.Value = Convert.ToString(Me.Eval("VRC_REMARKS"), CultureInfo.CurrentCulture)
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control18() As HiddenField
            Dim hidden As New HiddenField()
            hidden.TemplateControl = Me
            hidden.ID = "hdClosdusercode"
            AddHandler hidden.DataBinding, AddressOf __DataBinding__control18
            Return hidden
        End Function

        Public Sub __DataBinding__control18(ByVal sender As Object, ByVal e As EventArgs)
            Dim target As HiddenField = CType(sender, HiddenField)
            Dim container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            ' Same pattern as the remarks field, reading VRC_CLOSEDUSCODE from the current row.
            target.Value = Convert.ToString(Me.Eval("VRC_CLOSEDUSCODE"), CultureInfo.CurrentCulture)
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control19() As HtmlInputHidden
            Dim hiddenInput As New HtmlInputHidden()
            hiddenInput.TemplateControl = Me
            DirectCast(hiddenInput, IAttributeAccessor).SetAttribute("type", "hidden")
            hiddenInput.ID = "hdslno"
            AddHandler hiddenInput.DataBinding, AddressOf __DataBinding__control19
            Return hiddenInput
        End Function

        Public Sub __DataBinding__control19(ByVal sender As Object, ByVal e As EventArgs)
            Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
            Dim container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            ' Sits in the same cell as the row's checkbox, so the serial number and the checkbox
            ' share one RepeaterItem and can be found together with FindControl.
            target.Value = Convert.ToString(Me.Eval("VRQ_SLNO"), CultureInfo.CurrentCulture)
        End Sub

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control14(ByVal ctrl As Control)
            ' The add order here is the row's markup order: bound literal, checkbox, three hidden
            ' fields, then the closing slice 5633 plus 287, which ends at 5920, where the content
            ' template's first slice begins.
            Dim literal As DataBoundLiteralControl = __BuildControl__control15()
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(literal)
            Dim closeCheckBox As HtmlInputCheckBox = __BuildControl__control16()
            parser.AddParsedSubObject(closeCheckBox)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                            "))
            Dim remarkField As HiddenField = __BuildControl__control17()
            parser.AddParsedSubObject(remarkField)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                            "))
            Dim closedUserField As HiddenField = __BuildControl__control18()
            parser.AddParsedSubObject(closedUserField)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                            "))
            Dim serialInput As HtmlInputHidden = __BuildControl__control19()
            parser.AddParsedSubObject(serialInput)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(5633, 287, True))
        End Sub

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control20(ByVal ctrl As Control)
            Dim parser As IParserAccessor = ctrl
            ' The footer emits only the closing table tag, so the table has to be opened in the
            ' header template's markup.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                </table>" & vbCrLf & "                                            "))
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControlrptAdmissionRqstn() As Repeater
            Dim repeater As New Repeater()
            rptAdmissionRqstn = repeater
            repeater.TemplateControl = Me
            repeater.HeaderTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control13))
            ' The item builder runs once per data row during DataBind; the header and footer
            ' builders run once each per bind.
            repeater.ItemTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control14))
            repeater.FooterTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control20))
            repeater.ID = "rptAdmissionRqstn"
            Return repeater
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControltxtFRemarks() As HtmlTextArea
            Dim textArea As New HtmlTextArea()
            txtFRemarks = textArea
            textArea.TemplateControl = Me
            textArea.Name = "txtFRemarks"
            DirectCast(textArea, IAttributeAccessor).SetAttribute("class", "NewText")
            textArea.ID = "txtFRemarks"
            textArea.Rows = 5
            DirectCast(textArea, IAttributeAccessor).SetAttribute("style", "width: 100%; height: 38px;")
            ' maxlength and readonly are enforced only by the browser; this control does not limit
            ' or block the text the server receives.
            DirectCast(textArea, IAttributeAccessor).SetAttribute("maxlength", "100")
            DirectCast(textArea, IAttributeAccessor).SetAttribute("placeholder", "Remarks")
            DirectCast(textArea, IAttributeAccessor).SetAttribute("readonly", "readonly")
            Return textArea
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlbtSave() As Button
            Dim button As New Button()
            btSave = button
            button.TemplateControl = Me
            ' ApplyStyleSheetSkin applies any stylesheet-theme skin before the properties below
            ' are set, so these settings win over the skin's values.
            button.ApplyStyleSheetSkin(Me)
            button.ID = "btSave"
            DirectCast(button, IAttributeAccessor).SetAttribute("class", "NewButton")
            DirectCast(button, IAttributeAccessor).SetAttribute("type", "button")
            button.Text = "Save"
            button.AccessKey = "s"
            button.ToolTip = "Save  [Alt+S]"
            DirectCast(button, IAttributeAccessor).SetAttribute("Style", "text-align: center; margin-left: 60%;" & vbCrLf & "                            width: 80px;")
            Return button
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlbtnClose() As Button
            Dim button As New Button()
            btnClose = button
            button.TemplateControl = Me
            button.ApplyStyleSheetSkin(Me)
            button.ID = "btnClose"
            DirectCast(button, IAttributeAccessor).SetAttribute("class", "NewButton")
            DirectCast(button, IAttributeAccessor).SetAttribute("type", "button")
            button.Text = "Close"
            button.AccessKey = "s"
            button.ToolTip = "Close"
            DirectCast(button, IAttributeAccessor).SetAttribute("Style", "font-weight: bold; text-align: center;" & vbCrLf & "                            margin-left: 1%; width: 80px;")
            Return button
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlbtnadvsav() As HtmlInputButton
            Dim button As New HtmlInputButton()
            ' btnadvsav is not listed among UpdatePanel1's triggers; it sits inside the content
            ' template, so it counts as a child control of the panel.
            btnadvsav = button
            button.TemplateControl = Me
            button.ID = "btnadvsav"
            DirectCast(button, IAttributeAccessor).SetAttribute("type", "button")
            button.Value = "button"
            DirectCast(button, IAttributeAccessor).SetAttribute("style", "display: none;")
            Return button
        End Function

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control12(ByVal ctrl As Control)
            Dim parser As IParserAccessor = ctrl
            ' The content template alternates resource slices with controls. Its slices 5920+789,
            ' 6709+351, 7060+543, 7603+525 and 8128+296 follow on from one another and end at
            ' 8424, where the form's slice begins.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(5920, 789, True))
            Dim allRadio As HtmlInputRadioButton = __BuildControlrdoAll()
            parser.AddParsedSubObject(allRadio)
            ' The static for attributes match the radio IDs directly. That works only while no
            ' naming container sits between the page and the radios, because static label text
            ' does not follow a changed client ID.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                    " & vbCrLf & "                                                    &nbsp;&nbsp;<label for=""rdoAll"">All</label>&nbsp&nbsp&nbsp&nbsp&nbsp;" & vbCrLf & "                                                    "))
            Dim admissionRadio As HtmlInputRadioButton = __BuildControlrdoAdmissionRqst()
            parser.AddParsedSubObject(admissionRadio)
            parser.AddParsedSubObject(New LiteralControl("<label for=""rdoAdmissionRqst"">Admission" & vbCrLf & "                                                            Request</label>&nbsp&nbsp&nbsp&nbsp" & vbCrLf & "                                                    "))
            Dim obRadio As HtmlInputRadioButton = __BuildControlrdoOBRqst()
            parser.AddParsedSubObject(obRadio)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                    <label for=""rdoOBRqst"">" & vbCrLf & "                                                        OB Request</label>&nbsp&nbsp&nbsp&nbsp" & vbCrLf & "                                                    "))
            Dim currentDateField As HiddenField = __BuildControlhfcurrentdate()
            parser.AddParsedSubObject(currentDateField)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                    " & vbCrLf & "                                                    "))
            Dim loadDataButton As HtmlInputButton = __BuildControlBtnLoadData()
            parser.AddParsedSubObject(loadDataButton)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(6709, 351, True))
            Dim requestRepeater As Repeater = __BuildControlrptAdmissionRqstn()
            parser.AddParsedSubObject(requestRepeater)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(7060, 543, True))
            Dim remarksArea As HtmlTextArea = __BuildControltxtFRemarks()
            parser.AddParsedSubObject(remarksArea)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(7603, 525, True))
            Dim saveButton As Button = __BuildControlbtSave()
            parser.AddParsedSubObject(saveButton)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
            Dim closeButton As Button = __BuildControlbtnClose()
            parser.AddParsedSubObject(closeButton)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
            Dim advanceSaveButton As HtmlInputButton = __BuildControlbtnadvsav()
            parser.AddParsedSubObject(advanceSaveButton)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(8128, 296, True))
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control22() As AsyncPostBackTrigger
            Dim trigger As New AsyncPostBackTrigger()
            ' The panel resolves ControlID by server ID, so renaming btSave or BtnLoadData without
            ' updating these triggers makes the trigger fail when the panel initializes.
            trigger.ControlID = "btSave"
            trigger.EventName = "Click"
            Return trigger
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control23() As AsyncPostBackTrigger
            Dim trigger As New AsyncPostBackTrigger()
            trigger.ControlID = "BtnLoadData"
            ' The event is ServerClick here but Click for btSave, matching each control's own
            ' server event name: HtmlInputButton versus the WebControls Button.
            trigger.EventName = "ServerClick"
            Return trigger
        End Function

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control21(ByVal triggers As UpdatePanelTriggerCollection)
            Dim saveTrigger As AsyncPostBackTrigger = __BuildControl__control22()
            triggers.Add(saveTrigger)
            Dim loadTrigger As AsyncPostBackTrigger = __BuildControl__control23()
            triggers.Add(loadTrigger)
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControlUpdatePanel1() As UpdatePanel
            Dim panel As New UpdatePanel()
            UpdatePanel1 = panel
            panel.ContentTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control12))
            panel.ID = "UpdatePanel1"
            ' Conditional mode refreshes this panel only for its two triggers, postbacks from its
            ' child controls, or an explicit Update call, rather than on every asynchronous
            ' postback.
            panel.UpdateMode = UpdatePanelUpdateMode.Conditional
            __BuildControl__control21(panel.Triggers)
            Return panel
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlform1() As HtmlForm
            Dim pageForm As New HtmlForm()
            form1 = pageForm
            pageForm.ID = "form1"
            Dim parser As IParserAccessor = pageForm
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    <div>" & vbCrLf & "        "))
            ' The ScriptManager is added before the UpdateProgress and UpdatePanel because those
            ' controls look it up during their own initialization, which runs in child order.
            Dim manager As ScriptManager = __BuildControlScriptManger1()
            parser.AddParsedSubObject(manager)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(8424, 346, True))
            Dim progress As UpdateProgress = __BuildControlUpdateProgess1()
            parser.AddParsedSubObject(progress)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            "))
            Dim panel As UpdatePanel = __BuildControlUpdatePanel1()
            parser.AddParsedSubObject(panel)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        </div>" & vbCrLf & "    </div>" & vbCrLf & "    "))
            Return pageForm
        End Function

        <DebuggerNonUserCode()>
        Private Sub __BuildControlTree(ByVal ctrl As ip_admissionrequisition_aspx)
            ' Called before any control is created, so culture settings, including those from any
            ' override of InitializeCulture, are in place for the tree and for the later
            ' CurrentCulture conversions during binding.
            InitializeCulture()
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">" & vbCrLf & "<html xmlns=""http://www.w3.org/1999/xhtml"">" & vbCrLf))
            Dim head As HtmlHead = __BuildControl__control2()
            parser.AddParsedSubObject(head)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<body>" & vbCrLf & "    "))
            Dim pageForm As HtmlForm = __BuildControlform1()
            parser.AddParsedSubObject(pageForm)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "</body>" & vbCrLf & "</html>" & vbCrLf))
        End Sub

        <DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            ' The resource pointer has to be set before __BuildControlTree, because the tree's
            ' resource-based literals read from it as they are created.
            Me.SetStringResourcePointer(__stringResource, 0)
            __BuildControlTree(Me)
            ' Registers the .aspx and .aspx.vb paths, wrapped once in the constructor, as file
            ' dependencies of this response.
            Me.AddWrappedFileDependencies(__fileDependencies)
            ' ValidateInput switches on request validation. Form, query string and cookie values
            ' are checked when first read, and markup-like input raises an exception before page
            ' code sees it.
            Me.Request.ValidateInput()
        End Sub

        <DebuggerNonUserCode()>
        Public Overrides Function GetTypeHashCode() As Integer
            ' Returns the same fixed value for every instance and call.
            Return 1745168073
        End Function

        <DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(ByVal context As HttpContext)
            ' Only forwards to the base Page pipeline, which calls FrameworkInitialize and then
            ' runs the page life cycle.
            MyBase.ProcessRequest(context)
        End Sub

    End Class

End Namespace
