' Builds the server control tree for a billing page that lists pending bill refunds inside the
' BillingHome master page. FrameworkInitialize points the page at a shared string resource and
' then calls __BuildControlTree, which sets the master page and registers two content templates.
' The DoctorContentPlaceHolder template nests an UpdateProgress and a conditional UpdatePanel; the
' panel holds the search inputs, the rptBillrefund repeater, the cancel and refresh buttons, a
' reason box and an authority drop-down. Repeater rows are filled at data-binding time by handlers
' that copy columns of each row's data item into literals, hidden fields and a label. The shared
' fields are filled by the first instance constructed and reused by every later instance.
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace ASP
    Partial Public Class billing_pendingbillrefund_aspx
        Inherits Global.Billing_PendingBillRefund

        ''' <summary>
        ''' Shared across all instances: set to True once the string resource and dependency list
        ''' below have been loaded, so later constructions skip that work.
        ''' </summary>
        Private Shared __initialized As Boolean
        ''' <summary>
        ''' Holds the page's static markup text; FrameworkInitialize hands it to
        ''' SetStringResourcePointer, and every CreateResourceBasedLiteralControl call reads a slice
        ''' of it.
        ''' </summary>
        Private Shared __stringResource As Object
        ''' <summary>
        ''' Wrapped list of the source files this page depends on, built once in the constructor and
        ''' attached to each request in FrameworkInitialize.
        ''' </summary>
        Private Shared __fileDependencies As Object

        ''' <summary>
        ''' DebuggerNonUserCode makes the debugger step over this member by default.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Public Sub New()
            MyBase.New()
            ' Sets the app-relative path before the shared setup below, so path-based lookups made
            ' during initialization resolve against this page's location.
            Me.AppRelativeVirtualPath = "~/Billing/PendingBillRefund.aspx"
            ' Only the first instance to find the flag False loads the resource and builds the
            ' dependency list; every later instance reuses the shared values.
            If Not __initialized Then
                __stringResource = Me.ReadStringResource()
                ' VB array bounds are inclusive, so dependencies(7) has eight slots, indexes 0 to
                ' 7, one for each path assigned below.
                Dim dependencies(7) As String
                dependencies(0) = "~/Billing/PendingBillRefund.aspx"
                dependencies(1) = "~/Billing/BillingHome.master"
                dependencies(2) = "~/Billing/BillingHome.master.vb"
                dependencies(3) = "~/UIComponents/Alerts.ascx"
                dependencies(4) = "~/UIComponents/Alerts.ascx.vb"
                dependencies(5) = "~/UIComponents/ToolBar.ascx"
                dependencies(6) = "~/UIComponents/ToolBar.ascx.vb"
                dependencies(7) = "~/Billing/PendingBillRefund.aspx.vb"
                ' The dependency list covers the page, its master page and the Alerts and ToolBar
                ' user controls, each with its code file.
                __fileDependencies = Me.GetWrappedFileDependencies(dependencies)
                ' Set last, after both shared fields are assigned, so an instance that sees True
                ' also finds both values in place.
                __initialized = True
            End If
        End Sub

        ''' <summary>
        ''' Returning False turns off automatic wiring of page event methods by name (such as
        ''' Page_Load), so the base class must attach its own handlers.
        ''' </summary>
        Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
            Get
                Return False
            End Get
        End Property

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControlcontent1(ByVal __ctrl As Control)
            ' Casting to IParserAccessor lets AddParsedSubObject append children in the same order
            ' as the markup, which is the order they render.
            Dim parser As IParserAccessor = __ctrl
            ' Writes characters 0 through 13895 of the shared string resource (offset 0, length
            ' 13896) into the Masterhead content as one literal.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(0, 13896, True))
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control2(ByVal __ctrl As Control)
            Dim parser As IParserAccessor = __ctrl
            ' Static markup shown inside the progress template while an asynchronous postback is
            ' running.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    <div class=""divLoadStatus"">" & vbCrLf & "                        Processing.. Please Wait...</div>" & vbCrLf & "                "))
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlUpdateProgess1() As UpdateProgress
            Dim ctrl As UpdateProgress = New UpdateProgress()
            ' Stores the control in the page's UpdateProgess1 member so code-behind can reach it
            ' by that name.
            Me.UpdateProgess1 = ctrl
            ctrl.TemplateControl = Me
            ' The template is not built here; each time the progress template is instantiated, the
            ' delegate runs __BuildControl__control2 against the container it is given.
            ctrl.ProgressTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control2))
            ctrl.ID = "UpdateProgess1"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlhdnreason() As HtmlInputHidden
            Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
            Me.hdnreason = ctrl
            ctrl.TemplateControl = Me
            ' Sets the input type explicitly through the attribute accessor, so the rendered tag
            ' carries type="hidden".
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hdnreason"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlhdnauthcode() As HtmlInputHidden
            Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
            ' hdnreason and hdnauthcode sit at the top of the UpdatePanel content, so their values
            ' are refreshed together with the rest of the panel.
            Me.hdnauthcode = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hdnauthcode"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControltxtSearchFromdate() As HtmlInputText
            Dim ctrl As HtmlInputText = New HtmlInputText()
            Me.txtSearchFromdate = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
            ctrl.ID = "txtSearchFromdate"
            ' The From and To date boxes share the fixed 75px width.
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 75px;")
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControltxtSearchToDate() As HtmlInputText
            Dim ctrl As HtmlInputText = New HtmlInputText()
            Me.txtSearchToDate = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
            ctrl.ID = "txtSearchToDate"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 75px;")
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControltxtSearchPatientID() As HtmlInputText
            Dim ctrl As HtmlInputText = New HtmlInputText()
            Me.txtSearchPatientID = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
            ctrl.ID = "txtSearchPatientID"
            ' MaxLength renders as the maxlength attribute, which caps typing in the browser at 10
            ' characters.
            ctrl.MaxLength = 10
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 90%;")
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControltxtSearchPatientName() As HtmlInputText
            Dim ctrl As HtmlInputText = New HtmlInputText()
            Me.txtSearchPatientName = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
            ctrl.ID = "txtSearchPatientName"
            ' Allows up to 100 characters for the patient name search text.
            ctrl.MaxLength = 100
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 90%;")
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlbtnSearchPendBillRefund() As HtmlInputButton
            Dim ctrl As HtmlInputButton = New HtmlInputButton()
            Me.btnSearchPendBillRefund = ctrl
            ctrl.TemplateControl = Me
            ' type="button" renders a plain button that does not submit the form by itself; any
            ' action it takes has to be attached separately.
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "button")
            ctrl.ID = "btnSearchPendBillRefund"
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "NewButton")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 100px;")
            ' The accesskey R pairs with the browser's modifier key, which is what the "[Alt+R]"
            ' in the button caption refers to.
            CType(ctrl, IAttributeAccessor).SetAttribute("accesskey", "R")
            CType(ctrl, IAttributeAccessor).SetAttribute("title", "click to search pending bill refund")
            ctrl.Value = "Search [Alt+R]"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlbtnClearSearch() As HtmlInputButton
            Dim ctrl As HtmlInputButton = New HtmlInputButton()
            Me.btnClearSearch = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "button")
            ctrl.ID = "btnClearSearch"
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "NewButton")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 100px;")
            ' The accesskey C matches the "[Alt+C]" shown in this button's caption.
            CType(ctrl, IAttributeAccessor).SetAttribute("accesskey", "C")
            CType(ctrl, IAttributeAccessor).SetAttribute("title", "click to clear")
            ctrl.Value = "Clear [Alt+C]"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control5() As HtmlInputCheckBox
            ' The select-all checkbox is not stored in a page member, so code can reach it only by
            ' looking up its ID "ChkAll" in the header item.
            Dim ctrl As HtmlInputCheckBox = New HtmlInputCheckBox()
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
            ctrl.ID = "ChkAll"
            CType(ctrl, IAttributeAccessor).SetAttribute("title", "Click to select all")
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "Checkbox")
            Return ctrl
        End Function

        ''' <summary>
        ''' Header template of the repeater: emits the table opening and column headings from the
        ''' string resource, then the select-all checkbox, then closes the header row.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control4(ByVal __ctrl As Control)
            Dim parser As IParserAccessor = __ctrl
            ' Continues the string resource exactly where the Masterhead slice ended: offset 13896
            ' = 0 + 13896, length 2196.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(13896, 2196, True))
            Dim checkAll As HtmlInputCheckBox = Me.__BuildControl__control5()
            parser.AddParsedSubObject(checkAll)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                </th>" & vbCrLf & "                                            </tr>" & vbCrLf & "                                        </thead>" & vbCrLf & "                                "))
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control7() As DataBoundLiteralControl
            ' The constructor arguments (3, 2) mean three static strings and two bound strings,
            ' rendered interleaved as static0, bound0, static1, bound1, static2.
            Dim ctrl As DataBoundLiteralControl = New DataBoundLiteralControl(3, 2)
            ctrl.TemplateControl = Me
            ctrl.SetStaticString(0, vbCrLf & "                                    <body>" & vbCrLf & "                                        <tr class=""ClassReqRow"">" & vbCrLf & "                                            <td style=""width: 3%; text-align:left"">" & vbCrLf & "                                                ")
            ctrl.SetStaticString(1, vbCrLf & "                                            </td>" & vbCrLf & "                                            <td style=""width: 8%; text-align: left"">" & vbCrLf & "                                                ")
            ctrl.SetStaticString(2, vbCrLf & "                                                ")
            ' The handler runs when the containing repeater item is data-bound, not when the
            ' control is created.
            AddHandler ctrl.DataBinding, AddressOf Me.__DataBind__control7
            Return ctrl
        End Function

        ''' <summary>
        ''' Fills the row's serial number and refund date into the literal built by
        ''' __BuildControl__control7.
        ''' </summary>
        Public Sub __DataBind__control7(ByVal sender As Object, ByVal e As System.EventArgs)
            Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
            ' BindingContainer is the RepeaterItem created for the current row, so this handler
            ' only works when the control sits in the item template.
            Dim Container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            ' ItemIndex is zero-based, so adding 1 gives a one-based serial: the first row (index
            ' 0) shows "1", the tenth (index 9) shows "10".
            target.SetDataBoundString(0, System.Convert.ToString(Container.ItemIndex + 1, System.Globalization.CultureInfo.CurrentCulture))
            ' Convert.ToString turns DBNull into an empty string, and HtmlEncode escapes
            ' characters such as < and & before the date text reaches the page.
            target.SetDataBoundString(1, System.Web.HttpUtility.HtmlEncode(System.Convert.ToString(Container.DataItem("RFD_DATE"), System.Globalization.CultureInfo.CurrentCulture)))
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control8() As HtmlInputHidden
            Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hidRefundNo"
            AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control8
            Return ctrl
        End Function

        ''' <summary>
        ''' Puts the row's RRC_SLNO value into the hidRefundNo hidden input so the row's refund
        ''' number travels with the rendered row.
        ''' </summary>
        Public Sub __DataBinding__control8(ByVal sender As Object, ByVal e As System.EventArgs)
            Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
            Dim Container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            target.Value = System.Convert.ToString(Container.DataItem("RRC_SLNO"), System.Globalization.CultureInfo.CurrentCulture)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control9() As DataBoundLiteralControl
            ' With (2, 1) the output is static0, the encoded bill number, then static1.
            Dim ctrl As DataBoundLiteralControl = New DataBoundLiteralControl(2, 1)
            ctrl.TemplateControl = Me
            ctrl.SetStaticString(0, vbCrLf & "                                              " & vbCrLf & "                                            </td>" & vbCrLf & "                                          " & vbCrLf & "                                            <td style=""width: 8%; text-align:left"">" & vbCrLf & "                                          ")
            ctrl.SetStaticString(1, " " & vbCrLf & "                                                ")
            AddHandler ctrl.DataBinding, AddressOf Me.__DataBind__control9
            Return ctrl
        End Function

        Public Sub __DataBind__control9(ByVal sender As Object, ByVal e As System.EventArgs)
            Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
            Dim Container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            ' BM_NO is shown here as text and also copied into the hidBillNo hidden field by
            ' __DataBinding__control13.
            target.SetDataBoundString(0, System.Web.HttpUtility.HtmlEncode(System.Convert.ToString(Container.DataItem("BM_NO"), System.Globalization.CultureInfo.CurrentCulture)))
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control10() As HtmlInputHidden
            Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hidBillType"
            AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control10
            Return ctrl
        End Function

        ''' <summary>
        ''' Copies BMC_CACR into the hidBillType hidden input for the current row.
        ''' </summary>
        Public Sub __DataBinding__control10(ByVal sender As Object, ByVal e As System.EventArgs)
            Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
            Dim Container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            target.Value = System.Convert.ToString(Container.DataItem("BMC_CACR"), System.Globalization.CultureInfo.CurrentCulture)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control11() As DataBoundLiteralControl
            ' Output order is static0, OUC_DESC, static1 (which opens the tdRemarks cell), PT_NO,
            ' static2.
            Dim ctrl As DataBoundLiteralControl = New DataBoundLiteralControl(3, 2)
            ctrl.TemplateControl = Me
            ctrl.SetStaticString(0, vbCrLf & "                                            </td>" & vbCrLf & "                                            <td style=""width: 12%; text-align: left"">" & vbCrLf & "                                                ")
            ctrl.SetStaticString(1, vbCrLf & "                                            </td>" & vbCrLf & "                                            <td id=""tdRemarks"" style=""width: 12%; text-align: left"">" & vbCrLf & "                                                ")
            ctrl.SetStaticString(2, vbCrLf & "                                                   ")
            AddHandler ctrl.DataBinding, AddressOf Me.__DataBind__control11
            Return ctrl
        End Function

        Public Sub __DataBind__control11(ByVal sender As Object, ByVal e As System.EventArgs)
            Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
            Dim Container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            ' OUC_DESC fills the first bound slot and PT_NO the second, matching the order of the
            ' static strings in __BuildControl__control11.
            target.SetDataBoundString(0, System.Web.HttpUtility.HtmlEncode(System.Convert.ToString(Container.DataItem("OUC_DESC"), System.Globalization.CultureInfo.CurrentCulture)))
            target.SetDataBoundString(1, System.Web.HttpUtility.HtmlEncode(System.Convert.ToString(Container.DataItem("PT_NO"), System.Globalization.CultureInfo.CurrentCulture)))
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control12() As HtmlInputHidden
            Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hidPtNO"
            AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control12
            Return ctrl
        End Function

        ''' <summary>
        ''' PT_NO appears three times per row: as visible text, in this hidden field, and in the
        ''' image's data-ptno attribute.
        ''' </summary>
        Public Sub __DataBinding__control12(ByVal sender As Object, ByVal e As System.EventArgs)
            Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
            Dim Container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            target.Value = System.Convert.ToString(Container.DataItem("PT_NO"), System.Globalization.CultureInfo.CurrentCulture)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control13() As HtmlInputHidden
            Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hidBillNo"
            AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control13
            Return ctrl
        End Function

        ''' <summary>
        ''' The bill number is stored here in hidBillNo as well as shown by __DataBind__control9.
        ''' </summary>
        Public Sub __DataBinding__control13(ByVal sender As Object, ByVal e As System.EventArgs)
            Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
            Dim Container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            target.Value = System.Convert.ToString(Container.DataItem("BM_NO"), System.Globalization.CultureInfo.CurrentCulture)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control14() As HtmlInputHidden
            Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hidBilledDate"
            AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control14
            Return ctrl
        End Function

        ''' <summary>
        ''' BMD_DATE is kept only in this hidden field; it has no visible cell in the row.
        ''' </summary>
        Public Sub __DataBinding__control14(ByVal sender As Object, ByVal e As System.EventArgs)
            Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
            Dim Container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            target.Value = System.Convert.ToString(Container.DataItem("BMD_DATE"), System.Globalization.CultureInfo.CurrentCulture)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control15() As HtmlInputHidden
            Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hidRefundMode"
            AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control15
            Return ctrl
        End Function

        ''' <summary>
        ''' RFC_REFPAYMODE is carried per row in the hidRefundMode hidden field.
        ''' </summary>
        Public Sub __DataBinding__control15(ByVal sender As Object, ByVal e As System.EventArgs)
            Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
            Dim Container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            target.Value = System.Convert.ToString(Container.DataItem("RFC_REFPAYMODE"), System.Globalization.CultureInfo.CurrentCulture)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control16() As DataBoundLiteralControl
            ' The static strings wrap the bound values into an img tag: src='<photo path>'
            ' data-ptno='<patient number>'.
            Dim ctrl As DataBoundLiteralControl = New DataBoundLiteralControl(3, 2)
            ctrl.TemplateControl = Me
            ctrl.SetStaticString(0, vbCrLf & "                                            </td>" & vbCrLf & "                                            <td class=""PInfoTd"" style=""width: 20%; text-align: left"">" & vbCrLf & "                                               " & vbCrLf & "                                                  <img id=""imgPatient"" class=""PLink"" style=""width: 20px;"" src='")
            ctrl.SetStaticString(1, "'" & vbCrLf & "                                               data-ptno='")
            ctrl.SetStaticString(2, "'     alt="""" />" & vbCrLf & "                                                ")
            AddHandler ctrl.DataBinding, AddressOf Me.__DataBind__control16
            Return ctrl
        End Function

        ''' <summary>
        ''' Uses Me.Eval, which reads from the data item currently being bound, so it only works
        ''' while the repeater is data binding.
        ''' </summary>
        Public Sub __DataBind__control16(ByVal sender As Object, ByVal e As System.EventArgs)
            Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
            Dim Container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            ' When PtPhoto is an empty string the src falls back to ../Img/nophoto.png; otherwise
            ' Photo and PtPhoto are joined, so Photo "pics/" and PtPhoto "7.jpg" give
            ' "pics/7.jpg". IIf evaluates both branches before choosing, so the join runs on every
            ' row.
            target.SetDataBoundString(0, System.Web.HttpUtility.HtmlEncode(System.Convert.ToString(IIf(Me.Eval("PtPhoto").ToString() = "", "../Img/nophoto.png", Me.Eval("Photo") & Me.Eval("PtPhoto")), System.Globalization.CultureInfo.CurrentCulture)))
            target.SetDataBoundString(1, System.Web.HttpUtility.HtmlEncode(System.Convert.ToString(Me.Eval("PT_NO"), System.Globalization.CultureInfo.CurrentCulture)))
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control17() As Label
            Dim ctrl As Label = New Label()
            ctrl.TemplateControl = Me
            ' ApplyStyleSheetSkin applies any skin from the page's stylesheet theme to this label
            ' before the other properties are set.
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "lblPatientName"
            ctrl.CssClass = "spnPatientName"
            AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control17
            Return ctrl
        End Function

        Public Sub __DataBinding__control17(ByVal sender As Object, ByVal e As System.EventArgs)
            Dim target As Label = CType(sender, Label)
            Dim Container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            ' Label.Text is written to the page without encoding, so the name is HtmlEncoded here.
            target.Text = System.Convert.ToString(System.Web.HttpUtility.HtmlEncode(Me.Eval("PTC_PTNAME").ToString()), System.Globalization.CultureInfo.CurrentCulture)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control18() As DataBoundLiteralControl
            ' The (4, 3) layout renders static0, USC_NAME, static1 (ending inside a title
            ' attribute), RFC_REMARKS, static2, RFC_REMARKS again, static3.
            Dim ctrl As DataBoundLiteralControl = New DataBoundLiteralControl(4, 3)
            ctrl.TemplateControl = Me
            ctrl.SetStaticString(0, vbCrLf & "                                            </td>" & vbCrLf & "                                            <td style=""width: 10%; text-align: left"">" & vbCrLf & "                                                ")
            ctrl.SetStaticString(1, vbCrLf & "                                            </td>" & vbCrLf & "                                              <td style=""width: 10%; text-align: left"" title='")
            ctrl.SetStaticString(2, "'>" & vbCrLf & "                                                  <label class=""spnPatientName"">" & vbCrLf & "                                                      ")
            ctrl.SetStaticString(3, vbCrLf & "                                                  </label>" & vbCrLf & "                                                " & vbCrLf & "                                            </td>" & vbCrLf & "                                            <td style=""width: 10%; text-align: center;""  class=""tdAction"">" & vbCrLf & "                                                 ")
            AddHandler ctrl.DataBinding, AddressOf Me.__DataBind__control18
            Return ctrl
        End Function

        Public Sub __DataBind__control18(ByVal sender As Object, ByVal e As System.EventArgs)
            Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
            Dim Container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            ' The second and third bound slots both take RFC_REMARKS: one fills the cell's title
            ' tooltip and the other the label text shown in the cell.
            target.SetDataBoundString(0, System.Web.HttpUtility.HtmlEncode(System.Convert.ToString(Container.DataItem("USC_NAME"), System.Globalization.CultureInfo.CurrentCulture)))
            target.SetDataBoundString(1, System.Web.HttpUtility.HtmlEncode(System.Convert.ToString(Container.DataItem("RFC_REMARKS"), System.Globalization.CultureInfo.CurrentCulture)))
            target.SetDataBoundString(2, System.Web.HttpUtility.HtmlEncode(System.Convert.ToString(Container.DataItem("RFC_REMARKS"), System.Globalization.CultureInfo.CurrentCulture)))
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control19() As HtmlInputCheckBox
            ' One checkbox per row; because each RepeaterItem is a naming container, the repeated
            ' ID "chkRefundCancel" renders with a distinct client ID per row.
            Dim ctrl As HtmlInputCheckBox = New HtmlInputCheckBox()
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
            ctrl.ID = "chkRefundCancel"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "vertical-align: middle;")
            Return ctrl
        End Function

        ''' <summary>
        ''' Item template for one refund row; children are added in render order, so moving a call
        ''' changes where its cell or field appears in the HTML.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control6(ByVal __ctrl As Control)
            ' Each child is created by its build method and appended right away; the data-binding
            ' handlers attached in those methods fill the values later.
            Dim indexLiteral As DataBoundLiteralControl = Me.__BuildControl__control7()
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(indexLiteral)
            Dim refundNoHidden As HtmlInputHidden = Me.__BuildControl__control8()
            parser.AddParsedSubObject(refundNoHidden)
            Dim billNoLiteral As DataBoundLiteralControl = Me.__BuildControl__control9()
            parser.AddParsedSubObject(billNoLiteral)
            Dim billTypeHidden As HtmlInputHidden = Me.__BuildControl__control10()
            parser.AddParsedSubObject(billTypeHidden)
            Dim departmentLiteral As DataBoundLiteralControl = Me.__BuildControl__control11()
            parser.AddParsedSubObject(departmentLiteral)
            Dim patientNoHidden As HtmlInputHidden = Me.__BuildControl__control12()
            parser.AddParsedSubObject(patientNoHidden)
            ' Whitespace literals keep the hidden inputs on separate lines in the output; they
            ' have no effect on behaviour.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                "))
            Dim billNoHidden As HtmlInputHidden = Me.__BuildControl__control13()
            parser.AddParsedSubObject(billNoHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                "))
            Dim billedDateHidden As HtmlInputHidden = Me.__BuildControl__control14()
            parser.AddParsedSubObject(billedDateHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                "))
            Dim refundModeHidden As HtmlInputHidden = Me.__BuildControl__control15()
            parser.AddParsedSubObject(refundModeHidden)
            Dim photoLiteral As DataBoundLiteralControl = Me.__BuildControl__control16()
            parser.AddParsedSubObject(photoLiteral)
            Dim patientNameLabel As Label = Me.__BuildControl__control17()
            parser.AddParsedSubObject(patientNameLabel)
            Dim remarksLiteral As DataBoundLiteralControl = Me.__BuildControl__control18()
            parser.AddParsedSubObject(remarksLiteral)
            Dim refundCancelCheck As HtmlInputCheckBox = Me.__BuildControl__control19()
            parser.AddParsedSubObject(refundCancelCheck)
            ' Closes the last cell and the row opened by the first literal of this template.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            </td>" & vbCrLf & "                                        </tr>" & vbCrLf & "                                    </body>" & vbCrLf & "                                "))
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control20(ByVal __ctrl As Control)
            Dim parser As IParserAccessor = __ctrl
            ' Footer template: only closes the table opened by the header template.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    </table>" & vbCrLf & "                                "))
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlrptBillrefund() As Repeater
            Dim ctrl As Repeater = New Repeater()
            Me.rptBillrefund = ctrl
            ctrl.TemplateControl = Me
            ctrl.HeaderTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control4))
            ctrl.ItemTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control6))
            ctrl.FooterTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control20))
            ctrl.ID = "rptBillrefund"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlbtnCancelRefund() As Button
            Dim ctrl As Button = New Button()
            Me.btnCancelRefund = ctrl
            ctrl.TemplateControl = Me
            ' The Button is skinned from the theme first; the explicit attributes set afterwards
            ' are added as attributes on the rendered tag.
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "btnCancelRefund"
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "NewButton")
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "button")
            ctrl.Text = "Cancel [Alt+C]"
            ctrl.ToolTip = "Cancel  [Alt+C]"
            ' The inline style starts the button hidden, floats it right and fixes its width.
            CType(ctrl, IAttributeAccessor).SetAttribute("Style", "display:none;text-align: center;margin-right: 25px; float: right;margin-bottom: 5px;" & vbCrLf & "                            width: 91px;")
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlbtnRefreshReturn() As HtmlInputButton
            Dim ctrl As HtmlInputButton = New HtmlInputButton()
            Me.btnRefreshReturn = ctrl
            ctrl.TemplateControl = Me
            ' Renders as a button-type input with display:none, so it is never visible on the
            ' page.
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "Button")
            ctrl.ID = "btnRefreshReturn"
            ctrl.Value = "Refresh Pending List"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "display:none;")
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControltxtreason() As TextBox
            Dim ctrl As TextBox = New TextBox()
            Me.txtreason = ctrl
            ctrl.TemplateControl = Me
            ' Theme skin is applied before CssClass and MaxLength are set.
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "txtreason"
            ' The "Mandatory" class is the only marker on the reason box; its 100-character cap
            ' comes from MaxLength and is applied in the browser.
            ctrl.CssClass = "Mandatory"
            ctrl.MaxLength = 100
            CType(ctrl, IAttributeAccessor).SetAttribute("Style", "width: 85%;")
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control22() As ListItem
            ' Only Text is set; ListItem.Value falls back to the Text when no value is given, so
            ' this item's value is "--Select--".
            Dim item As ListItem = New ListItem()
            item.Text = "--Select--"
            Return item
        End Function

        ''' <summary>
        ''' Adds the placeholder item to the drop-down's Items collection; any other items have to
        ''' be added later at run time.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control21(ByVal __ctrl As ListItemCollection)
            Dim item As ListItem = Me.__BuildControl__control22()
            __ctrl.Add(item)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlDdlAuthority() As DropDownList
            Dim ctrl As DropDownList = New DropDownList()
            Me.DdlAuthority = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "DdlAuthority"
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "chooseCombo Mandatory")
            ' Unit(88.0, Percentage) renders as width: 88%.
            ctrl.Width = New Unit(88.0R, UnitType.Percentage)
            Me.__BuildControl__control21(ctrl.Items)
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlDivRightSummary() As HtmlGenericControl
            ' HtmlGenericControl("div") renders a plain div tag under the server ID
            ' DivRightSummary.
            Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
            Me.DivRightSummary = ctrl
            ctrl.TemplateControl = Me
            ctrl.ID = "DivRightSummary"
            ' Starts hidden with display: none and contains only whitespace.
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "display: none;")
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
            Return ctrl
        End Function

        ''' <summary>
        ''' UpdatePanel content template: lays out the hidden fields, search bar, refund repeater,
        ''' cancel and refresh buttons, reason box, authority list and the right summary div in
        ''' render order.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control3(ByVal __ctrl As Control)
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    <div id=""SummaryDiv"" style=""width: 100%; height: 480px;"">" & vbCrLf & "                        "))
            Dim reasonHidden As HtmlInputHidden = Me.__BuildControlhdnreason()
            parser.AddParsedSubObject(reasonHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
            Dim authCodeHidden As HtmlInputHidden = Me.__BuildControlhdnauthcode()
            parser.AddParsedSubObject(authCodeHidden)
            ' The resource slices continue back to back: 13896 + 2196 = 16092 is this offset, and
            ' 16092 + 626 = 16718 starts the next one.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(16092, 626, True))
            Dim fromDateText As HtmlInputText = Me.__BuildControltxtSearchFromdate()
            parser.AddParsedSubObject(fromDateText)
            parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & "                                    <td>To</td>" & vbCrLf & "                                    <td>"))
            Dim toDateText As HtmlInputText = Me.__BuildControltxtSearchToDate()
            parser.AddParsedSubObject(toDateText)
            parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & "                                      <td>Patient ID</td>" & vbCrLf & "                                    <td>"))
            Dim patientIdText As HtmlInputText = Me.__BuildControltxtSearchPatientID()
            parser.AddParsedSubObject(patientIdText)
            parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & "                                    <td>Patient Name</td>" & vbCrLf & "                                    <td>"))
            Dim patientNameText As HtmlInputText = Me.__BuildControltxtSearchPatientName()
            parser.AddParsedSubObject(patientNameText)
            parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & "                                      <td  style=""width:110px;"">"))
            Dim searchButton As HtmlInputButton = Me.__BuildControlbtnSearchPendBillRefund()
            parser.AddParsedSubObject(searchButton)
            parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & "                                    <td>"))
            Dim clearButton As HtmlInputButton = Me.__BuildControlbtnClearSearch()
            parser.AddParsedSubObject(clearButton)
            ' Offset 16718 with length 286 ends at 17004, where the slice after the repeater
            ' begins.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(16718, 286, True))
            ' The repeater lives inside the panel's template, so its rows are re-rendered whenever
            ' the panel updates.
            Dim refundRepeater As Repeater = Me.__BuildControlrptBillrefund()
            parser.AddParsedSubObject(refundRepeater)
            ' 17004 + 592 = 17596, the offset of the slice that follows the refresh button.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(17004, 592, True))
            Dim cancelButton As Button = Me.__BuildControlbtnCancelRefund()
            parser.AddParsedSubObject(cancelButton)
            parser.AddParsedSubObject(New LiteralControl("   " & vbCrLf & "                        "))
            Dim refreshButton As HtmlInputButton = Me.__BuildControlbtnRefreshReturn()
            parser.AddParsedSubObject(refreshButton)
            ' 17596 + 951 = 18547, which starts the slice placed before the authority drop-down.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(17596, 951, True))
            Dim reasonText As TextBox = Me.__BuildControltxtreason()
            parser.AddParsedSubObject(reasonText)
            ' The last resource slice covers 18547 to 18833 (length 287).
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(18547, 287, True))
            Dim authorityList As DropDownList = Me.__BuildControlDdlAuthority()
            parser.AddParsedSubObject(authorityList)
            ' hdnScreen is plain markup rather than a server control, so server code has no
            ' reference to it.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            </td>" & vbCrLf & "                        </tr>" & vbCrLf & "                    </table>" & vbCrLf & "                </div>" & vbCrLf & vbCrLf & "                    </div>" & vbCrLf & "                     <input type=""hidden"" id=""hdnScreen"" />" & vbCrLf & vbCrLf & "                    "))
            Dim rightSummaryDiv As HtmlGenericControl = Me.__BuildControlDivRightSummary()
            parser.AddParsedSubObject(rightSummaryDiv)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                     " & vbCrLf & "                "))
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlUpdatePanel1() As UpdatePanel
            Dim ctrl As UpdatePanel = New UpdatePanel()
            Me.UpdatePanel1 = ctrl
            ctrl.TemplateControl = Me
            ' The panel's content is produced by __BuildControl__control3 when the template is
            ' instantiated into the panel.
            ctrl.ContentTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control3))
            ctrl.ID = "UpdatePanel1"
            ' In Conditional mode the panel refreshes only when it is triggered, when a child
            ' control posts back (children act as triggers by default), when its parent panel
            ' updates, or when Update is called.
            ctrl.UpdateMode = UpdatePanelUpdateMode.Conditional
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControlContent2(ByVal __ctrl As Control)
            Dim parser As IParserAccessor = __ctrl
            ' DivPatInfo is emitted hidden and empty.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    <div>       " & vbCrLf & "        <div id=""DivPatInfo"" class=""LGShadow LGBorder"" style=""display: none;"">" & vbCrLf & "        </div>" & vbCrLf & "        <div style=""padding-left: 10px;"">" & vbCrLf & "            "))
            ' The progress control is added before the panel, so its template renders above the
            ' panel content.
            Dim progress As UpdateProgress = Me.__BuildControlUpdateProgess1()
            parser.AddParsedSubObject(progress)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            "))
            Dim panel As UpdatePanel = Me.__BuildControlUpdatePanel1()
            parser.AddParsedSubObject(panel)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        </div>        " & vbCrLf & "    </div>" & vbCrLf))
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControlTree(ByVal __ctrl As billing_pendingbillrefund_aspx)
            ' The master page file must be set here, during initialization; ASP.NET rejects
            ' changing it after the PreInit stage.
            __ctrl.MasterPageFile = "~/Billing/BillingHome.master"
            ' Culture is set up before any content template is registered.
            Me.InitializeCulture()
            ' The first argument must match a ContentPlaceHolder ID in BillingHome.master;
            ' Masterhead receives the markup from __BuildControlcontent1.
            Me.AddContentTemplate("Masterhead", New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControlcontent1)))
            ' DoctorContentPlaceHolder receives the progress indicator and the update panel built
            ' by __BuildControlContent2.
            Me.AddContentTemplate("DoctorContentPlaceHolder", New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControlContent2)))
            Dim parser As IParserAccessor = __ctrl
            ' Only whitespace literals are added to the page itself; with a master page, the
            ' visible content comes from the two content templates.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf))
            parser.AddParsedSubObject(New LiteralControl(vbCrLf))
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            ' The base initialization runs first, before this page adds any controls.
            MyBase.FrameworkInitialize()
            ' The string resource pointer must be set before the tree is built, because every
            ' CreateResourceBasedLiteralControl call reads from it.
            Me.SetStringResourcePointer(__stringResource, 0)
            Me.__BuildControlTree(Me)
            ' Attaches the shared dependency list prepared in the constructor to the current
            ' request.
            Me.AddWrappedFileDependencies(__fileDependencies)
            ' ValidateInput turns on request validation, so later reads of form, query string or
            ' cookie values are checked for markup-like content and raise an error if it is found.
            Me.Request.ValidateInput()
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overrides Function GetTypeHashCode() As Integer
            ' Returns the same constant for every instance, independent of any runtime state.
            Return -2037337934
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
            ' Passes the request straight to the base Page pipeline, which runs the full page
            ' lifecycle including FrameworkInitialize.
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
