' Holds the shared behaviour for a page element by wrapping a late-bound object that Init stores
' and that most members read or write by name: padding, margins, position, size and flags. Most
' Overridable members are hooks that do nothing or return a fixed answer, for subclasses to
' replace: loading, saving, drawing, HTML/CSS export and editor tabs. The concrete helpers frame
' long strings as a chunked record pair, rewrite or query CSS declaration strings, and apply a
' JSON property bag to position, size and link. Init must run before any member that touches the
' wrapper, because those calls are resolved only at run time.
Imports System.Drawing
Imports LitJson

Public Class CLMManageObject
  Public Enum FLOAT
    NONE
    LEFT
    RIGHT
    INHERIT
  End Enum
  ''' <summary>
  ''' Late-bound wrapper assigned by Init. Members such as padding, x, w or IsFullWidth are looked
  ''' up at run time, so a missing member fails only when the line runs.
  ''' </summary>
  Public m_privateobjectwrp As Object
  Public ReadOnly validExtensions As String() = {".gif", ".jpeg", ".jpg", ".png"}

  ''' <summary>
  ''' Shared by every instance of this class and its subclasses; in this class only ClearTabElems
  ''' touches it, by emptying it.
  ''' </summary>
  Protected Shared m_tabelems As New Dictionary(Of String, Object)

  Public Overridable Sub Init(ByVal objet As Object)
    m_privateobjectwrp = objet
  End Sub

  ''' <summary>
  ''' A string of exactly 4096 characters is written as a single record. Any other length, including
  ''' empty, is framed as "#begin#", chunks of at most 4096 characters, then "#end#". For example,
  ''' 10000 characters give #begin#, 4096, 4096, 1808, #end#, and an empty string gives just
  ''' #begin#, #end#. ReadString reverses both forms.
  ''' </summary>
  Protected Overridable Sub WriteString(ByRef fio As KernFileIO.KernFileIO, ByVal value As String)
    Dim bloc As Integer = 4096 ' buffer de 4096 caractères
    If value.Count = bloc Then
      fio.WriteString(value)
    Else
      fio.WriteString("#begin#")
      Dim i As Integer = 0
      While i < value.Count
        ' The last chunk takes only what remains: with 10000 characters and i = 8192, nb = 1808.
        Dim nb As Integer = If((i + bloc) > value.Count, value.Count - i, bloc)
        fio.WriteString(value.Substring(i, nb))
        i += bloc
      End While
      fio.WriteString("#end#")
    End If
  End Sub

  ''' <summary>
  ''' Reads one record. If it is the "#begin#" marker, it keeps reading records and concatenating
  ''' them until "#end#". Otherwise the single record is the value, which covers the exact-4096 form
  ''' of WriteString.
  ''' </summary>
  Protected Overridable Function ReadString(ByRef fio As KernFileIO.KernFileIO) As String
    Dim temp As String = ""
    fio.LoadStringW(temp)
    If temp = "#begin#" Then
      Dim value As String = ""
      fio.LoadStringW(temp)
      While temp <> "#end#"
        value += temp
        fio.LoadStringW(temp)
      End While
      Return value
    Else
      Return temp
    End If
  End Function

  Public Overridable Sub Destroy()

  End Sub

  Public Overridable Function CanCreateObject() As Boolean
    Return True
  End Function

  Public Overridable ReadOnly Property ObjectName As String
    Get
      Return ""
    End Get
  End Property

  Public Overridable Function OnActivated() As Boolean
    Return False
  End Function

  ''' <summary>
  ''' Uses the uniform padding as the default for all four sides. A side-specific value replaces it
  ''' only when that value is greater than zero. For example, padding 5 and padding_left 12 give 12,
  ''' 5, 5, 5.
  ''' </summary>
  Public Sub GetPadding(ByRef paddingleft As Integer, ByRef paddingtop As Integer, ByRef paddingright As Integer, ByRef paddingbottom As Integer)
    paddingleft = m_privateobjectwrp.padding
    paddingtop = m_privateobjectwrp.padding
    paddingright = m_privateobjectwrp.padding
    paddingbottom = m_privateobjectwrp.padding

    If m_privateobjectwrp.padding_left > 0 Then
      paddingleft = m_privateobjectwrp.padding_left
    End If
    If m_privateobjectwrp.padding_top > 0 Then
      paddingtop = m_privateobjectwrp.padding_top
    End If
    If m_privateobjectwrp.padding_right > 0 Then
      paddingright = m_privateobjectwrp.padding_right
    End If
    If m_privateobjectwrp.padding_bottom > 0 Then
      paddingbottom = m_privateobjectwrp.padding_bottom
    End If
  End Sub

  ''' <summary>
  ''' Same rule as GetPadding, applied to the margin fields: each side-specific margin overrides the
  ''' uniform margin only when it is positive.
  ''' </summary>
  Public Sub GetMargin(ByRef marginleft As Integer, ByRef margintop As Integer, ByRef marginright As Integer, ByRef marginbottom As Integer)
    marginleft = m_privateobjectwrp.margin
    margintop = m_privateobjectwrp.margin
    marginright = m_privateobjectwrp.margin
    marginbottom = m_privateobjectwrp.margin

    If m_privateobjectwrp.margin_left > 0 Then
      marginleft = m_privateobjectwrp.margin_left
    End If
    If m_privateobjectwrp.margin_top > 0 Then
      margintop = m_privateobjectwrp.margin_top
    End If
    If m_privateobjectwrp.margin_right > 0 Then
      marginright = m_privateobjectwrp.margin_right
    End If
    If m_privateobjectwrp.margin_bottom > 0 Then
      marginbottom = m_privateobjectwrp.margin_bottom
    End If
  End Sub

  ''' <summary>
  ''' Top and bottom padding are always in px. When IsFullWidth is nonzero, left and right become
  ''' percentages of the element width plus its left and right margins. The declarations are
  ''' returned in the order left, top, right, bottom.
  ''' </summary>
  Public Function GetPaddingCSSString() As String
    Dim paddingLeftCSS As String = ""
    Dim paddingTopCSS As String = ""
    Dim paddingRightCSS As String = ""
    Dim paddingBottomCSS As String = ""
    Dim dpaddingleft As Integer
    Dim dpaddingtop As Integer
    Dim dpaddingbottom As Integer
    Dim dpaddingright As Integer
    GetPadding(dpaddingleft, dpaddingtop, dpaddingright, dpaddingbottom)
    paddingTopCSS = "padding-top:" & dpaddingtop & "px;"
    paddingBottomCSS = "padding-bottom:" & dpaddingbottom & "px;"

    If Me.m_privateobjectwrp.IsFullWidth <> 0 Then
      Dim dmarginleft As Integer
      Dim dmargintop As Integer
      Dim dmarginbottom As Integer
      Dim dmarginright As Integer
      GetMargin(dmarginleft, dmargintop, dmarginright, dmarginbottom)

      ' Example: w = 760 with margins 20 and 20 gives totalWidth 800, so a left padding of 40
      ' becomes 40*100/800 = 5, written as "padding-left:5%;". CInt rounds any fraction.
      Dim totalWidth As Object = m_privateobjectwrp.w + dmarginleft + dmarginright
      paddingLeftCSS = "padding-left:" & CInt((dpaddingleft * 100) / totalWidth) & "%;"
      paddingRightCSS = "padding-right:" & CInt((dpaddingright * 100) / totalWidth) & "%;"
    Else
      paddingLeftCSS = "padding-left:" & dpaddingleft & "px;"
      paddingRightCSS = "padding-right:" & dpaddingright & "px;"
    End If
    Return paddingLeftCSS & paddingTopCSS & paddingRightCSS & paddingBottomCSS
  End Function

  Public Overridable Function WindowsMessage(ByVal msg As Integer, ByVal wparam As Integer, ByVal lparam As Integer, ByRef retval As Integer) As Boolean
    Return False
  End Function

  ''' <summary>
  ''' By default Load and Save touch no stream and report success.
  ''' </summary>
  Public Overridable Function Load(ByVal fio As KernFileIO.KernFileIO) As Boolean
    Return True
  End Function

  Public Overridable Function Save(ByVal fio As KernFileIO.KernFileIO) As Boolean
    Return True
  End Function

  Public Overridable Sub PreSave()

  End Sub

  Public Overridable Function Modify() As Boolean
    Return True
  End Function

  Public Overridable Sub Draw(ByVal graf As System.Drawing.Graphics, ByVal xi As Integer, ByVal yi As Integer, ByVal wi As Integer, ByVal hi As Integer)

  End Sub

  Public Overridable Sub DrawThumbnail(ByVal graf As System.Drawing.Graphics, ByVal wi As Integer, ByVal hi As Integer)

  End Sub


  ''' <summary>
  ''' By default writes the object CSS, then the frame CSS only when it is non-empty. The position,
  ''' size, z-index, visibility and id arguments are not used here.
  ''' </summary>
  Public Overridable Function ExportCSSObject(ByVal fio As KernFileIO.KernFileIO, strCSSObj As String, strCSSFrame As String,
                                              userid As String, ByVal zindex As Integer, ByVal visible As Boolean,
                                              ByVal x As Integer, ByVal y As Integer, ByVal w As Integer, ByVal h As Integer) As Boolean
    fio.WriteString(strCSSObj)
    If strCSSFrame.Count > 0 Then
      fio.WriteString(strCSSFrame)
    End If
    Return True
  End Function

  ''' <summary>
  ''' Always emits a div whose id is userid. When a frame start is given, the frame start and frame
  ''' end go inside that div on two indented lines joined by CR LF. alt and tab are not used by this
  ''' default.
  ''' </summary>
  Public Overridable Function ExportHTMLLayoutObjectPre(ByVal fio As KernFileIO.KernFileIO, strFrameStart As String, strFrameEnd As String, alt As String, ByVal userid As String, ByRef tab As Integer) As Boolean
    If strFrameStart.Count > 0 Then
      fio.WriteString("<div id='" & userid & "'>")
      fio.WriteString("  " & strFrameStart & vbCr & vbLf & "  " & strFrameEnd)
      fio.WriteString("</div>")
    Else
      fio.WriteString("<div id='" & userid & "'></div>")
    End If
    Return True
  End Function

  Public Overridable Function ExportHTMLLayoutObjectNext(ByVal fio As KernFileIO.KernFileIO, strFrameEnd As String, ByRef tab As Integer) As Boolean
    Return True
  End Function

  Public Overridable Function ExportToDHTML(ByVal fio As KernFileIO.KernFileIO, userid As String, strBaseParam As String) As Boolean
    Return True
  End Function

  Public Overridable Function ExportDHTMLOtherScriptPre(ByVal fio As KernFileIO.KernFileIO, ByVal zindex As Integer, fiojs As KernFileIO.KernFileIO) As Boolean
    Return True
  End Function

  Public Overridable Function ExportDHTMLOtherScriptNext(ByVal fio As KernFileIO.KernFileIO, ByVal zindex As Integer, fiojs As KernFileIO.KernFileIO) As Boolean
    Return True
  End Function

  Public Overridable Function SetPageMarkerTag() As String
    Return "CLMManageTarget {"
  End Function

  Public Overridable Function GetPresetName() As String
    Return "CLMManageObject"
  End Function

  Public Overridable Sub ReGenerate()

  End Sub

  Public Overridable Function GetPropertyClass() As Object
    Return Nothing
  End Function

  Public Overridable Function GetInfo() As String
    Return ""
  End Function


  Public Overridable Sub CopyFrom(ByVal obj As CLMManageObject)
  End Sub

  Public Overridable Sub GetDefaultWH(ByRef w As Integer, ByRef h As Integer)
    w = 200
    h = 200
  End Sub

  Public Overridable Function WantLink() As Integer ' -1: no link, 0 set link, 1 set and set url
    Return 1
  End Function

  Public Overridable Function WantDefaultMouseEvents() As Boolean 'when need redraw on mouse goes over, reload cliqued image sample or other
    Return True
  End Function

  Public Overridable Function WantDefaultVisualActions() As Boolean 'thin border, store as web design .. mainly for every  elements
    Return True
  End Function

  Public Overridable Function WantAdvancedVisualActions() As Boolean
    Return False
  End Function

  Public Overridable Function WantDefaultControlBarActions() As Boolean
    Return False
  End Function

  Public Overridable Sub Selected()

  End Sub

  Public Overridable Sub UnSelected()

  End Sub

  Public Overridable Sub OnParentChanged()

  End Sub

  ' appelé par code pour redimensionner en fonction de la position de base
  Public Overridable Sub SizeChange(ByRef xi As Integer, ByRef yi As Integer, ByRef wi As Integer, ByRef hi As Integer)

  End Sub

  ' appelé par le gestionnaire c* pour redimensionner en fonction des déformations de l'user  ( bMove = bBouger l'objet, indépendemment de ses dimensions
  Public Overridable Sub GetAnchorFlags(ByRef bMove As Boolean, ByRef bForceProportional As Boolean, ByRef bLeft As Boolean, ByRef bTop As Boolean, ByRef bRight As Boolean, ByRef bBottom As Boolean)
    bMove = True
    bForceProportional = False
    bLeft = True
    bTop = True
    bRight = True
    bBottom = True

    ' An auto-height element drops its top and bottom anchors, so only the move flag and the left
    ' and right anchors stay set.
    If m_privateobjectwrp.autoheight = True Then
      bTop = False
      bBottom = False
    End If
  End Sub

  Public Overridable Function GetBlogName() As String
    Return ""
  End Function


  ' renvoi la fenetre de preview
  Public Function FindPanelPlay() As Panel
    ' Only the first open form named FormApp is examined. The method returns Nothing if that form
    ' has no active MDI child, or if the recursive search for "panelPlay" in the child finds
    ' anything other than exactly one control.
    For Each frm As Form In Application.OpenForms
      If frm.Name = "FormApp" Then
        If frm.ActiveMdiChild Is Nothing Then Return Nothing
        frm = frm.ActiveMdiChild
        Dim ctls As Control() = frm.Controls.Find("panelPlay", True)
        If ctls.Count <> 1 Then Return Nothing
        Return DirectCast(ctls(0), Panel)
      End If
    Next
    Return Nothing
  End Function

  '  cette fonction tente de visualisé tous les onglets de la barre de controle nécéssaire à la moficition de cet élèment
  Public Overridable Sub ShowTabElement(ByVal tab As TabPage)

  End Sub

  Public Overridable Sub SetTabOptions(ByVal tab As Object)
  End Sub

  Public Overridable Sub SetTabActions(ByVal tab As Object)

  End Sub

  Public Overridable Sub SetTabRollOver(ByVal tab As Object)

  End Sub

  Public Overridable Function GetTabLink(ByVal tab As Object) As Object
    Return Nothing
  End Function

  Public Overridable Sub SetTabPosition(ByVal tab As Object)

  End Sub

  Public Overridable Function SupportFileDropped(ByVal filename As String) As Boolean
    Return False
  End Function

  Public Overridable Function getRibbonElementTab() As Elegant.Ui.RibbonTabPage
    Return Nothing
  End Function

  ''' <summary>
  ''' These properties pass straight through to fields of the same name on the wrapper and keep no
  ''' state of their own.
  ''' </summary>
  Public Overridable Property IsRoot As Boolean
    Get
      Return m_privateobjectwrp.IsRoot
    End Get
    Set(ByVal value As Boolean)
      m_privateobjectwrp.IsRoot = value
    End Set
  End Property

  Public Overridable Property IsVirtual As Boolean
    Get
      Return m_privateobjectwrp.IsVirtual
    End Get
    Set(ByVal value As Boolean)
      m_privateobjectwrp.IsVirtual = value
    End Set
  End Property
  Public Overridable Property SupportsFrame As Boolean
    Get
      Return m_privateobjectwrp.SupportsFrame
    End Get
    Set(ByVal value As Boolean)
      m_privateobjectwrp.SupportsFrame = value
    End Set
  End Property
  Public Overridable Property SupportsApparition As Boolean
    Get
      Return m_privateobjectwrp.SupportsApparition
    End Get
    Set(ByVal value As Boolean)
      m_privateobjectwrp.SupportsApparition = value
    End Set
  End Property
  Public Overridable Property SupportsAlternate As Boolean
    Get
      Return m_privateobjectwrp.SupportsAlternate
    End Get
    Set(ByVal value As Boolean)
      m_privateobjectwrp.SupportsAlternate = value
    End Set
  End Property

  Public Overridable Property IsBlockedX As Boolean
    Get
      Return m_privateobjectwrp.IsBlockedX
    End Get
    Set(ByVal value As Boolean)
      m_privateobjectwrp.IsBlockedX = value
    End Set
  End Property

  Public Overridable Property IsBlockedY As Boolean
    Get
      Return m_privateobjectwrp.IsBlockedY
    End Get
    Set(ByVal value As Boolean)
      m_privateobjectwrp.IsBlockedY = value
    End Set
  End Property


  Public Overridable Sub DoubleClick(ByVal mx As Integer, ByVal my As Integer)

  End Sub
  ''' <summary>
  ''' Turning full width on sets x to 0, keeps y and takes the width from kernel.GetWH. The current
  ''' w and h are saved first into prev_w and prev_h. Turning it off keeps the current w and y
  ''' unless the kernel reports the jQuery Mobile version, in which case both stay at their zero
  ''' initial values. x is written as 0 in both branches, and h is never written back.
  ''' </summary>
  Public Sub SetIsFullWidth(ByRef kernel As Object, value As Boolean)
    Dim w As Integer
    Dim h As Integer
    Dim x As Integer
    Dim y As Integer
    If value Then
      x = 0
      y = m_privateobjectwrp.y
      kernel.GetWH(w, h)
      h = m_privateobjectwrp.h
      m_privateobjectwrp.prev_h = m_privateobjectwrp.h
      m_privateobjectwrp.prev_w = m_privateobjectwrp.w
    Else
      If Not kernel.isjQueryMobileVersion Then
        w = m_privateobjectwrp.w
        y = m_privateobjectwrp.y
      End If
    End If
    ' -CInt(True) is 1 and -CInt(False) is 0, so the flag is stored as 1 or 0, which matches the
    ' "<> 0" test in GetPaddingCSSString.
    m_privateobjectwrp.IsFullWidth = -CInt(value)
    m_privateobjectwrp.x = x
    m_privateobjectwrp.y = y
    m_privateobjectwrp.w = w
    m_privateobjectwrp.IsBlockedX = value
    ' The kernel is told about the size change first. Floating boxes are re-placed afterwards, and
    ' only when this element's floating value is nonzero.
    kernel.ReflectSizeChange(m_privateobjectwrp.objectname)

    If m_privateobjectwrp.floating <> 0 Then
      kernel.PlaceFloatingBoxs()
    End If
  End Sub

  ''' <summary>
  ''' Keeps only the text between the first "{" and the first "}". Each "key:value" declaration is
  ''' split at its first colon, so values that contain colons survive. A key found in mapCSS takes
  ''' the map's value and is removed from the caller's dictionary. Map entries that are left over
  ''' are appended at the end. Declarations whose final value is empty or Nothing are dropped. The
  ''' selector becomes "#" plus the wrapper's ObjectName unless objectName is non-empty. Example:
  ''' "x{color:red;width:10px;}" with map {color:blue, height:5px} gives
  ''' "#name{color:blue;width:10px;height:5px;}".
  ''' </summary>
  Public Function updateStrCSSObj(strCSSObj As String, mapCSS As Dictionary(Of String, String), Optional objectName As String = Nothing) As String
    Dim debutCSS = strCSSObj.IndexOf("{")
    Dim finCSS = strCSSObj.IndexOf("}")
    strCSSObj = strCSSObj.Substring(debutCSS + 1, finCSS - debutCSS - 1)
    Dim options As String() = strCSSObj.Split(";")
    If objectName = Nothing Then
      strCSSObj = "#" + m_privateobjectwrp.ObjectName + "{"
    Else
      strCSSObj = objectName + "{"
    End If
    Dim key As String
    Dim val As String
    Dim temp As String()

    ' The last piece after the final ";" is skipped, so every declaration needs a trailing ";" and
    ' a colon to be kept. Keys are matched exactly, including any spaces.
    For i As Integer = 0 To options.Length - 2
      val = options(i)
      temp = val.Split(New Char() {":"c}, 2)
      key = temp(0)
      val = temp(1)
      If (mapCSS.ContainsKey(key)) Then
        val = mapCSS(key)
        mapCSS.Remove(key)
      End If
      If Not val = Nothing Then
        strCSSObj += key + ":" + val + ";"
      End If
    Next
    For Each cssOption As KeyValuePair(Of String, String) In mapCSS
      If Not cssOption.Value = Nothing Then
        strCSSObj += cssOption.Key + ":" + cssOption.Value + ";"
      End If
    Next

    strCSSObj += "}"

    Return strCSSObj
  End Function

  ''' <summary>
  ''' Parses the block the same way as updateStrCSSObj and returns the value of the first
  ''' declaration whose key matches exactly, or Nothing when no key matches.
  ''' </summary>
  Public Function getCSSValFromStrCSSObj(strCSSObj As String, cssOption As String) As String
    Dim toReturn As String = Nothing
    Dim debutCSS = strCSSObj.IndexOf("{")
    Dim finCSS = strCSSObj.IndexOf("}")
    strCSSObj = strCSSObj.Substring(debutCSS + 1, finCSS - debutCSS - 1)
    Dim options As String() = strCSSObj.Split(";")
    Dim val As String
    Dim temp As String()
    For i As Integer = 0 To options.Length - 2
      val = options(i)
      temp = val.Split(New Char() {":"c}, 2)
      If cssOption = temp(0) Then
        toReturn = temp(1)
        Exit For
      End If
    Next
    Return toReturn
  End Function
  Public Overridable Function IsUsingWebBrowser() As Boolean
    Return False
  End Function

  Public Overridable Function GetLinkToWebPage() As String
    Return ""
  End Function

  Public Overridable Sub ViewScrollNotify(ByVal x As Integer, ByVal y As Integer)

  End Sub

  Public Shared Sub ClearTabElems()
    m_tabelems.Clear()
  End Sub

#Region "clmmanageobject call wrappers"

  Public Function SetObjectName(ByVal name As String) As String
    m_privateobjectwrp.objectname = name
    Return name
  End Function

  Public Sub GetElementSize(ByRef x As Integer, ByRef y As Integer, ByRef w As Integer, ByRef h As Integer)
    m_privateobjectwrp.GetElementSize(x, y, w, h)
  End Sub
  ''' <summary>
  ''' Reads the current size through GetElementSize, using w and h as the slots for all four
  ''' outputs. It then moves the element to x, y with that width and height, and passes redraw on to
  ''' SetXYWH.
  ''' </summary>
  Public Sub SetElementPosition(ByVal x As Integer, ByVal y As Integer, Optional redraw As Boolean = False)
    Dim w = 0
    Dim h = 0
    m_privateobjectwrp.GetElementSize(w, h, w, h)
    m_privateobjectwrp.SetXYWH(x, y, w, h, redraw)
  End Sub
  Public Overridable Function GetPropertyValue(name As String) As String
    Return ""
  End Function
  Public Overridable Sub SetPropertyValue(name As String, value As String)

  End Sub

  ''' <summary>
  ''' Reads one string record and applies it as JSON. Any exception, such as malformed JSON or a
  ''' missing key, is swallowed, leaving the element unchanged. Once LoadStringW has returned, the
  ''' record has been consumed whether or not parsing succeeds.
  ''' </summary>
  Public Overridable Sub LoadPropertyBag(ByRef fio As KernFileIO.KernFileIO)
    Dim content As String = ""
    Try
      fio.LoadStringW(content)
      Dim jsonDataContent As JsonData = JsonMapper.ToObject(content)
      ApplyPropertyBagToObject(jsonDataContent)
    Catch
    End Try
  End Sub

  ''' <summary>
  ''' X, Y, W and H are required. They are all read before anything is assigned, so a missing key
  ''' aborts the method with no change. Values arrive as text and are converted implicitly to
  ''' Integer or Boolean. URL and OpenNewPage are optional.
  ''' </summary>
  Protected Overridable Sub ApplyPropertyBagToObject(ByRef jsonDataContent As JsonData)
    Dim pLink As String = Nothing
    Dim pOpenNewPage As Boolean = False

    Try
      Dim pX As Integer = jsonDataContent("X").ToString
      Dim pY As Integer = jsonDataContent("Y").ToString
      Dim pW As Integer = jsonDataContent("W").ToString
      Dim pH As Integer = jsonDataContent("H").ToString
      If (jsonDataContent.ContainsKey("URL")) Then
        pLink = jsonDataContent("URL").ToString
      End If
      If jsonDataContent.ContainsKey("OpenNewPage") Then
        pOpenNewPage = jsonDataContent("OpenNewPage").ToString
      End If

      Dim dpaddingleft As Integer
      Dim dpaddingtop As Integer
      Dim dpaddingbottom As Integer
      Dim dpaddingright As Integer
      GetPadding(dpaddingleft, dpaddingtop, dpaddingright, dpaddingbottom)
      m_privateobjectwrp.x = pX
      m_privateobjectwrp.y = pY
      ' W and H in the bag are content sizes, and the stored size adds padding to them. For
      ' example, W = 100 with left and right padding of 10 each gives w = 120.
      m_privateobjectwrp.w = pW + dpaddingleft + dpaddingright
      m_privateobjectwrp.h = pH + dpaddingtop + dpaddingbottom

      Dim obj As Object = Nothing
      m_privateobjectwrp.GetBranch(0, obj)
      If obj IsNot Nothing Then
        If pLink IsNot "" AndAlso pLink IsNot Nothing Then
          Dim kernel As Object = Nothing
          m_privateobjectwrp.getKernel(kernel)
          ' The link is resolved to an absolute path through the kernel before it is set on the
          ' branch-0 object.
          obj.LinkTo = kernel.FileToAbsolutePath(pLink)
        End If
        ' Set whenever a branch-0 object exists, even when there is no URL. It defaults to "_self"
        ' unless OpenNewPage is true.
        obj.BrowserWindowName = If(pOpenNewPage, "_blank", "_self")
      End If

    Catch
    End Try
  End Sub

#End Region


End Class
