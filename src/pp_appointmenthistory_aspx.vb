' Builds the appointment history page's control tree in code, as a subclass of
' PPortal_AppointmentHistory that only wires controls together and leaves the page logic to the
' base class. FrameworkInitialize points the page at a shared string resource, builds the tree,
' and registers the page's file dependencies. The tree nests a form, a script manager, a loading
' indicator, and an update panel that holds the patient, doctor and hospital drop-downs, a no-data
' message, and a repeater of appointment cards. Each card's text is filled during data binding
' from the repeater item's data row, so the base class must bind rptList to rows that carry the
' columns named below.
Imports System.Globalization
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace ASP
    ''' <summary>
    ''' Shared state lives in three Shared fields that are filled once per application domain. Every
    ''' instance then reuses that state, so building a page costs only the per-request control tree.
    ''' </summary>
    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class pp_appointmenthistory_aspx
        Inherits Global.PPortal_AppointmentHistory

        ''' <summary>
        ''' Set after the first constructor has loaded the shared resource and dependency list, so
        ''' later instances skip that work.
        ''' </summary>
        Private Shared __initialized As Boolean
        ''' <summary>
        ''' Holds the page's static markup, which the CreateResourceBasedLiteralControl calls slice
        ''' by offset and length rather than repeating it as string literals.
        ''' </summary>
        Private Shared __stringResource As Object
        ''' <summary>
        ''' Wrapped form of the .aspx and code-behind paths, re-attached to every instance in
        ''' FrameworkInitialize.
        ''' </summary>
        Private Shared __fileDependencies As Object

        ''' <summary>
        ''' The first construction fills the shared fields, and each construction sets the virtual
        ''' path and the script timeout.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Public Sub New()
            MyBase.New()
            ' Set before anything else because the resource read and the dependency wrapping
            ' resolve against this page's path.
            Me.AppRelativeVirtualPath = "~/PP/AppointmentHistory.aspx"
            ' The flag is set last, so an instance built after an earlier one finished can rely on
            ' both shared fields being non-null.
            If Not __initialized Then
                __stringResource = Me.ReadStringResource()
                Dim dependencies(1) As String
                dependencies(0) = "~/PP/AppointmentHistory.aspx"
                dependencies(1) = "~/PP/AppointmentHistory.aspx.vb"
                __fileDependencies = Me.GetWrappedFileDependencies(dependencies)
                __initialized = True
            End If
            ' Applied to the current request on every construction, so each request to this page
            ' gets the same extended timeout.
            Me.Server.ScriptTimeout = 30000000
        End Sub

        ''' <summary>
        ''' Returning False turns off name-based wiring of lifecycle methods such as Page_Load.
        ''' Handlers in the base class must therefore be attached explicitly or they will never run.
        ''' </summary>
        Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
            Get
                Return False
            End Get
        End Property

        ''' <summary>
        ''' A ScriptManager is required before the UpdatePanel and UpdateProgress can work, so it is
        ''' added to the form ahead of both.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlScriptManager1() As ScriptManager
            Dim ctrl As New ScriptManager()
            Me.ScriptManager1 = ctrl
            ctrl.ID = "ScriptManager1"
            Return ctrl
        End Function

        ''' <summary>
        ''' Fills the progress template with a static "Loading..." box. The template is instantiated
        ''' only while an asynchronous postback from UpdatePanel1 is in progress.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control2(ByVal __ctrl As Control)
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(New LiteralControl("                    " & vbCrLf &
                "                <div class=""divLoadStatus"" style=""top: 40px"">" & vbCrLf &
                "                    Loading..." & vbCrLf &
                "                </div>               " & vbCrLf &
                "            "))
        End Sub

        ''' <summary>
        ''' AssociatedUpdatePanelID limits the indicator to postbacks raised by UpdatePanel1, which
        ''' includes the auto-postback drop-downs inside it.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlUpdateProgress1() As UpdateProgress
            Dim ctrl As New UpdateProgress()
            Me.UpdateProgress1 = ctrl
            ctrl.ProgressTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control2))
            ctrl.ID = "UpdateProgress1"
            ctrl.AssociatedUpdatePanelID = "UpdatePanel1"
            Return ctrl
        End Function

        ''' <summary>
        ''' A server-side hidden field placed at the top of the panel content. Its value round-trips
        ''' with each partial postback and is available to the base class through the hidDocodes
        ''' field.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlhidDocodes() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            Me.hidDocodes = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hidDocodes"
            Return ctrl
        End Function

        ''' <summary>
        ''' AutoPostBack makes every selection change post back. Because the list sits inside
        ''' UpdatePanel1, that postback is a partial one that refreshes the panel.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlcmbPatient() As DropDownList
            Dim ctrl As New DropDownList()
            Me.cmbPatient = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "cmbPatient"
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "input_option")
            ctrl.AutoPostBack = True
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlcmbDoctor() As DropDownList
            Dim ctrl As New DropDownList()
            Me.cmbDoctor = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "cmbDoctor"
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "input_option")
            ctrl.AutoPostBack = True
            Return ctrl
        End Function

        ''' <summary>
        ''' Built only through __BuildControldivHospital, so it always renders inside divHospital,
        ''' below the "Hospital" caption.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlcmbHospital() As DropDownList
            Dim ctrl As New DropDownList()
            Me.cmbHospital = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "cmbHospital"
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "input_option")
            ctrl.AutoPostBack = True
            Return ctrl
        End Function

        ''' <summary>
        ''' The hospital caption and list are wrapped in a server-side div. Showing or hiding
        ''' divHospital therefore toggles both together without touching the patient and doctor
        ''' boxes.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControldivHospital() As HtmlGenericControl
            Dim ctrl As New HtmlGenericControl("div")
            Me.divHospital = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "option_box")
            ctrl.ID = "divHospital"
            Dim hospitalList As DropDownList
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf &
                "                    <p>" & vbCrLf &
                "                        Hospital</p>" & vbCrLf &
                "                    "))
            hospitalList = __BuildControlcmbHospital()
            parser.AddParsedSubObject(hospitalList)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
            Return ctrl
        End Function

        ''' <summary>
        ''' An always-present message div. The base class decides at run time whether it shows,
        ''' since nothing here hides it.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControldivNoData() As HtmlGenericControl
            Dim ctrl As New HtmlGenericControl("div")
            Me.divNoData = ctrl
            ctrl.TemplateControl = Me
            ctrl.ID = "divNoData"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "text-align: center;font-size: 16px;color: gray;")
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl("No appointments found!"))
            Return ctrl
        End Function

        ''' <summary>
        ''' The header template emits only whitespace, so cards render with no wrapping markup
        ''' before them.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control4(ByVal __ctrl As Control)
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(New LiteralControl("                       " & vbCrLf & "                    "))
        End Sub

        ''' <summary>
        ''' Takes 4 static strings and 3 bound slots. Rendering alternates static 0, bound 0, static
        ''' 1, bound 1, static 2, bound 2, static 3, which yields the date, time and session values
        ''' inside their ItemValue divs.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control6() As DataBoundLiteralControl
            Dim ctrl As New DataBoundLiteralControl(4, 3)
            ctrl.TemplateControl = Me
            ctrl.SetStaticString(0, vbCrLf &
                "                       <div class=""ViewCard"">" & vbCrLf &
                "                         <div class=""Item"">" & vbCrLf &
                "                                <div class=""ItemLabel"">" & vbCrLf &
                "                                    App Date" & vbCrLf &
                "                                </div>" & vbCrLf &
                "                                <div class=""ItemValue"">" & vbCrLf &
                "                                    ")
            ctrl.SetStaticString(1, vbCrLf &
                "                                </div>" & vbCrLf &
                "                            </div>" & vbCrLf &
                "                          <div class=""Item clsAppTime"">" & vbCrLf &
                "                                <div class=""ItemLabel"">" & vbCrLf &
                "                                    App Time" & vbCrLf &
                "                                </div>" & vbCrLf &
                "                                <div class=""ItemValue"">" & vbCrLf &
                "                                   ")
            ctrl.SetStaticString(2, vbCrLf &
                "                                </div>" & vbCrLf &
                "                            </div>" & vbCrLf &
                vbCrLf &
                "                             <div class=""Item"">" & vbCrLf &
                "                                <div class=""ItemLabel"">" & vbCrLf &
                "                                    Session" & vbCrLf &
                "                                </div>" & vbCrLf &
                "                                <div class=""ItemValue"">" & vbCrLf &
                "                                  ")
            ctrl.SetStaticString(3, vbCrLf & "                                ")
            AddHandler ctrl.DataBinding, AddressOf __DataBinding__control6
            Return ctrl
        End Function

        ''' <summary>
        ''' Runs once per repeater item during DataBind. It reads the row from the enclosing
        ''' RepeaterItem, so this control must stay directly inside the item template.
        ''' </summary>
        Public Sub __DataBinding__control6(ByVal sender As Object, ByVal e As EventArgs)
            Dim container As RepeaterItem
            Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
            container = CType(target.BindingContainer, RepeaterItem)
            ' Both slots read the same column with different format strings. A time of 14:30
            ' becomes "02:30 PM" in slot 1, and slot 0 gets a day/month/four-digit-year date.
            target.SetDataBoundString(0, Convert.ToString(DataBinder.Eval(container.DataItem, "Ptd_datetime", "{0:dd/MM/yyyy}"), CultureInfo.CurrentCulture))
            target.SetDataBoundString(1, Convert.ToString(DataBinder.Eval(container.DataItem, "Ptd_datetime", "{0:hh:mm tt}"), CultureInfo.CurrentCulture))
            ' A late-bound default indexer on DataItem is used here, so the bound rows must
            ' support lookup by column name, as a DataRowView does. A DBNull value becomes an
            ' empty string through Convert.ToString.
            target.SetDataBoundString(2, Convert.ToString(container.DataItem("SESSIONNAME"), CultureInfo.CurrentCulture))
        End Sub

        ''' <summary>
        ''' One hidden input is created per card and holds that row's SESSIONCODE. Each RepeaterItem
        ''' is a naming container, so the repeated "hidsessioncode" IDs stay unique, and server code
        ''' must find the input through the item.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control7() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hidsessioncode"
            AddHandler ctrl.DataBinding, AddressOf __DataBinding__control7
            Return ctrl
        End Function

        Public Sub __DataBinding__control7(ByVal sender As Object, ByVal e As EventArgs)
            Dim container As RepeaterItem
            Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
            container = CType(target.BindingContainer, RepeaterItem)
            target.Value = Convert.ToString(container.DataItem("SESSIONCODE"), CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' Takes 8 static strings and 7 bound slots. Static 0 begins by closing the Session
        ''' ItemValue div opened in __BuildControl__control6, so the hidden session input renders
        ''' inside that div.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control8() As DataBoundLiteralControl
            Dim ctrl As New DataBoundLiteralControl(8, 7)
            ctrl.TemplateControl = Me
            ' These closing tags pair with the divs opened by the previous control. Moving the
            ' hidden input or the card controls out of this order would leave the card markup
            ' unbalanced.
            ctrl.SetStaticString(0, vbCrLf &
                "                                </div>" & vbCrLf &
                "                            </div>" & vbCrLf &
                vbCrLf &
                "                             <div class=""Item"">" & vbCrLf &
                "                                <div class=""ItemLabel"">" & vbCrLf &
                "                                    Token" & vbCrLf &
                "                                </div>" & vbCrLf &
                "                                <div class=""ItemValue"">" & vbCrLf &
                "                                   ")
            ' The literal "Dr." is static text, so the DOC_NAME value bound into slot 1 should not
            ' include its own title prefix.
            ctrl.SetStaticString(1, vbCrLf &
                "                                </div>" & vbCrLf &
                "                            </div>" & vbCrLf &
                vbCrLf &
                "                             <div class=""Item"">" & vbCrLf &
                "                                <div class=""ItemLabel"">" & vbCrLf &
                "                                    Doctor" & vbCrLf &
                "                                </div>" & vbCrLf &
                "                                <div class=""ItemValue"">" & vbCrLf &
                "                                   Dr." & vbCrLf &
                "                                ")
            ctrl.SetStaticString(2, vbCrLf &
                "                                </div>" & vbCrLf &
                "                            </div>" & vbCrLf &
                "                            <div class=""Item"">" & vbCrLf &
                "                                <div class=""ItemLabel"">" & vbCrLf &
                "                                    Patient Name" & vbCrLf &
                "                                </div>" & vbCrLf &
                "                                <div class=""ItemValue"">" & vbCrLf &
                "                                 ")
            ctrl.SetStaticString(3, vbCrLf &
                "                                </div>" & vbCrLf &
                "                            </div>                      " & vbCrLf &
                "                             <div class=""CardFooter"">&nbsp;" & vbCrLf &
                "                               <div class=""ItemValue"">" & vbCrLf &
                "                                    ")
            ctrl.SetStaticString(4, vbCrLf & "                                    ")
            ctrl.SetStaticString(5, vbCrLf & "                                    ")
            ctrl.SetStaticString(6, vbCrLf & "                                    ")
            ctrl.SetStaticString(7, "  " & vbCrLf &
                "                                                                    " & vbCrLf &
                "                               </div>" & vbCrLf &
                "                            </div>    " & vbCrLf &
                "                        </div>                  " & vbCrLf &
                "                    ")
            AddHandler ctrl.DataBinding, AddressOf __DataBinding__control8
            Return ctrl
        End Function

        ''' <summary>
        ''' Fills token, doctor and patient text, then four status badge slots that share the footer
        ''' of one card.
        ''' </summary>
        Public Sub __DataBinding__control8(ByVal sender As Object, ByVal e As EventArgs)
            Dim container As RepeaterItem
            Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
            container = CType(target.BindingContainer, RepeaterItem)
            target.SetDataBoundString(0, Convert.ToString(container.DataItem("TOKEN"), CultureInfo.CurrentCulture))
            target.SetDataBoundString(1, Convert.ToString(container.DataItem("DOC_NAME"), CultureInfo.CurrentCulture))
            target.SetDataBoundString(2, Convert.ToString(container.DataItem("PatientName"), CultureInfo.CurrentCulture))
            ' The four status slots compare against distinct literals, so at most one badge is
            ' non-empty per row. A status of "Pending" shows a badge reading Confirmed, and a
            ' status matching none of the four leaves the footer blank.
            target.SetDataBoundString(3, Convert.ToString(If(container.DataItem("Status") = "Pending", "<span class='Legend Pending'><b>Confirmed</b></span>", ""), CultureInfo.CurrentCulture))
            target.SetDataBoundString(4, Convert.ToString(If(container.DataItem("Status") = "Cancelled", "<span class='Legend Cancel'><b>Cancelled</b></span>", ""), CultureInfo.CurrentCulture))
            target.SetDataBoundString(5, Convert.ToString(If(container.DataItem("Status") = "Not Visited", "<span class='Legend Present'><b>Not Visited</b></span>", ""), CultureInfo.CurrentCulture))
            target.SetDataBoundString(6, Convert.ToString(If(container.DataItem("Status") = "Visited", "<span class='Legend Visit'><b>Visited</b></span>", ""), CultureInfo.CurrentCulture))
        End Sub

        ''' <summary>
        ''' Defines each card in a fixed order: top literal, hidden session input, bottom literal.
        ''' The bottom literal closes divs the top one opened, so the three must stay together and
        ''' in this order.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control5(ByVal __ctrl As Control)
            Dim cardTop As DataBoundLiteralControl = __BuildControl__control6()
            Dim sessionHidden As HtmlInputHidden
            Dim cardBottom As DataBoundLiteralControl
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(cardTop)
            sessionHidden = __BuildControl__control7()
            parser.AddParsedSubObject(sessionHidden)
            cardBottom = __BuildControl__control8()
            parser.AddParsedSubObject(cardBottom)
        End Sub

        ''' <summary>
        ''' The footer template, like the header, adds only whitespace after the last card.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control9(ByVal __ctrl As Control)
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(New LiteralControl("                        " & vbCrLf & "                    "))
        End Sub

        ''' <summary>
        ''' Cards come only from the item template. With no data bound, the repeater renders just
        ''' the header and footer whitespace, so the base class relies on divNoData to tell the
        ''' user.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlrptList() As Repeater
            Dim ctrl As New Repeater()
            Me.rptList = ctrl
            ctrl.TemplateControl = Me
            ctrl.HeaderTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control4))
            ctrl.ItemTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control5))
            ctrl.FooterTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control9))
            ctrl.ID = "rptList"
            Return ctrl
        End Function

        ''' <summary>
        ''' Lays out the panel body in render order: hidden field, patient box, doctor box, hospital
        ''' box, a resource markup slice, the no-data div and the repeater. Each static literal
        ''' supplies the tags that open or close the next server control's wrapper.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control3(ByVal __ctrl As Control)
            Dim docodesHidden As HtmlInputHidden
            Dim patientList, doctorList As DropDownList
            Dim hospitalDiv, noDataDiv As HtmlGenericControl
            Dim list As Repeater
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        "))
            docodesHidden = __BuildControlhidDocodes()
            parser.AddParsedSubObject(docodesHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf &
                "            <div class=""content_box"">" & vbCrLf &
                "                <h2> Appointment History</h2>" & vbCrLf &
                "                <div class=""option_box"">" & vbCrLf &
                "                    <p>" & vbCrLf &
                "                        Patient</p>" & vbCrLf &
                "                    "))
            patientList = __BuildControlcmbPatient()
            parser.AddParsedSubObject(patientList)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf &
                "                </div>" & vbCrLf &
                "                <!--option_box-->" & vbCrLf &
                "                <div class=""option_box"">" & vbCrLf &
                "                    <p>" & vbCrLf &
                "                        Doctor</p>" & vbCrLf &
                "                    "))
            doctorList = __BuildControlcmbDoctor()
            parser.AddParsedSubObject(doctorList)
            parser.AddParsedSubObject(New LiteralControl("   " & vbCrLf &
                "                </div>" & vbCrLf &
                "                "))
            hospitalDiv = __BuildControldivHospital()
            parser.AddParsedSubObject(hospitalDiv)
            ' Inserts static markup taken from the shared string resource. This slice starts at
            ' offset 0 and is 343 characters long, so it ends exactly where the 343-offset slice
            ' used in __BuildControlTree begins, and the two do not overlap.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(0, 343, True))
            noDataDiv = __BuildControldivNoData()
            parser.AddParsedSubObject(noDataDiv)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
            list = __BuildControlrptList()
            parser.AddParsedSubObject(list)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf &
                "               </div>" & vbCrLf &
                "            </div>" & vbCrLf &
                "            <!--content_box-->" & vbCrLf &
                "        "))
        End Sub

        ''' <summary>
        ''' Everything in the content template is re-rendered on partial postbacks, including the
        ''' drop-downs and the repeater, while the markup outside the panel stays as first rendered.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlUpdatePanel1() As UpdatePanel
            Dim ctrl As New UpdatePanel()
            Me.UpdatePanel1 = ctrl
            ctrl.ContentTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control3))
            ctrl.ID = "UpdatePanel1"
            Return ctrl
        End Function

        ''' <summary>
        ''' Gathers the script manager, progress indicator and update panel in that order, so the
        ''' script manager is in place before the controls that depend on it.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlfrmAppointmentHistory() As HtmlForm
            Dim ctrl As New HtmlForm()
            Me.frmAppointmentHistory = ctrl
            ctrl.ID = "frmAppointmentHistory"
            Dim scriptManager As ScriptManager
            Dim progress As UpdateProgress
            Dim panel As UpdatePanel
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
            scriptManager = __BuildControlScriptManager1()
            parser.AddParsedSubObject(scriptManager)
            parser.AddParsedSubObject(New LiteralControl("    " & vbCrLf & "       "))
            progress = __BuildControlUpdateProgress1()
            parser.AddParsedSubObject(progress)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
            panel = __BuildControlUpdatePanel1()
            parser.AddParsedSubObject(panel)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
            Return ctrl
        End Function

        ''' <summary>
        ''' Emits the page's leading markup from the resource, then the form, then closing body and
        ''' html tags. InitializeCulture runs first so any culture the base class sets applies to
        ''' the bound date and time formatting.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControlTree(ByVal __ctrl As pp_appointmenthistory_aspx)
            Me.InitializeCulture()
            Dim form As HtmlForm
            Dim parser As IParserAccessor = __ctrl
            ' Reads 3107 characters starting at offset 343 of the resource. The slice must
            ' therefore stay within the resource text that ReadStringResource loaded.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(343, 3107, True))
            form = __BuildControlfrmAppointmentHistory()
            parser.AddParsedSubObject(form)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "</body>" & vbCrLf & "</html>" & vbCrLf))
        End Sub

        ''' <summary>
        ''' The order matters here: the resource pointer must be set before __BuildControlTree,
        ''' because the tree's resource-based literals read from it.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            ' Points this instance at the shared resource loaded in the constructor. The
            ' constructor always runs before FrameworkInitialize, so the resource is loaded by
            ' then.
            Me.SetStringResourcePointer(__stringResource, 0)
            __BuildControlTree(Me)
            Me.AddWrappedFileDependencies(__fileDependencies)
            ' Turns on request validation for this page. Later reads of form, query string or
            ' cookie values are checked and throw on markup-like input.
            Me.Request.ValidateInput()
        End Sub

        ''' <summary>
        ''' Returns a fixed per-type value that the page framework uses when checking posted view
        ''' state. Changing it makes view state from already-rendered pages fail validation.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overrides Function GetTypeHashCode() As Integer
            Return 1701844301
        End Function

        ''' <summary>
        ''' Passes the request straight to the base handler, which runs FrameworkInitialize and then
        ''' the normal page lifecycle.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(ByVal context As HttpContext)
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
