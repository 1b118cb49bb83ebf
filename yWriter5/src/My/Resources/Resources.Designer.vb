Option Strict On
Option Explicit On


Namespace My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "2.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("yWriter5.Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property

        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.IO.UnmanagedMemoryStream similar to System.IO.MemoryStream.
        '''</summary>
        Friend ReadOnly Property Click() As System.IO.UnmanagedMemoryStream
            Get
                Return ResourceManager.GetStream("Click", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.IO.UnmanagedMemoryStream similar to System.IO.MemoryStream.
        '''</summary>
        Friend ReadOnly Property Click2() As System.IO.UnmanagedMemoryStream
            Get
                Return ResourceManager.GetStream("Click2", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Conflict() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Conflict", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to BODY {
        '''	FONT-SIZE: 10pt; 
        ''' FONT-FAMILY: Times, serif;
        '''}
        '''
        '''H1 {
        '''	FONT-SIZE: 14pt; 
        ''' FONT-FAMILY: Times, serif;
        ''' FONT-WEIGHT: bold
        '''}
        '''
        '''H2 {
        '''	FONT-SIZE: 12pt; 
        ''' FONT-FAMILY: Times, serif;
        ''' FONT-WEIGHT: bold
        '''}
        '''
        '''H3 {
        '''	FONT-SIZE: 10pt; 
        ''' FONT-FAMILY: Times, serif;
        ''' MARGIN-BOTTOM: 0pt; 
        ''' MARGIN-TOP: 0pt; 
        ''' FONT-WEIGHT: bold
        '''}
        '''
        '''P {
        '''	FONT-SIZE: 10pt; 
        ''' FONT-FAMILY: Times, serif;
        ''' MARGIN-BOTTOM: 0pt; 
        ''' TEXT-INDENT: 3em; 
        ''' MARGIN-TOP: 0pt
        '''}
        '''
        '''.fullimage {
        '''	WIDTH: 95%;
        '''}
        ''' 
        '''
        '''.halfimage {
        '''	WIDTH: 45%;
        '''}
        ''' </summary>
        Friend ReadOnly Property CSSEbook() As String
            Get
                Return ResourceManager.GetString("CSSEbook", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to BODY {
        '''	FONT-SIZE: 12pt; 
        ''' FONT-FAMILY: &quot;Courier New&quot;;
        '''}
        '''
        '''H1 {
        '''	FONT-SIZE: 12pt; 
        ''' FONT-FAMILY: &quot;Courier New&quot;;
        ''' FONT-WEIGHT: bold
        '''}
        '''
        '''H2 {
        '''	FONT-SIZE: 12pt; 
        ''' FONT-FAMILY: &quot;Courier New&quot;;
        ''' FONT-WEIGHT: bold
        '''}
        '''
        '''H3 {
        '''	FONT-SIZE: 12pt; 
        ''' FONT-FAMILY: &quot;Courier New&quot;;
        ''' MARGIN-BOTTOM: 0pt;
        ''' MARGIN-TOP: 0pt;
        ''' FONT-WEIGHT: bold
        '''}
        '''
        '''P {
        '''	FONT-SIZE: 12pt;
        ''' FO [rest of string was truncated]&quot;;.
        ''' </summary>
        Friend ReadOnly Property CSSExport() As String
            Get
                Return ResourceManager.GetString("CSSExport", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Goal() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Goal", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to &lt;!DOCTYPE HTML PUBLIC &quot;-//IETF//DTD HTML//EN&quot;&gt;
        '''&lt;html&gt;
        '''  &lt;head&gt;
        '''    &lt;title&gt;yWriter %DATE%&lt;/title&gt;
        '''    %STYLESHEET%
        '''    &lt;meta charset=&quot;utf-8&quot;&gt;
        '''    &lt;meta name=&quot;GENERATOR&quot; content=&quot;yWriter Ver. %VERSION%&quot;&gt;
        '''    &lt;meta name=&quot;AUTHOR&quot; content=&quot;%AUTHORNAME%&quot;&gt;
        '''    &lt;meta name=&quot;DESCRIPTION&quot; content=&quot;%TITLE% - %DESC%&quot;&gt;
        '''    &lt;MetaInfo&gt;
        '''      &lt;PRODUCT NAME=&quot;%TITLE%&quot;&gt;&lt;/PRODUCT&gt;
        '''    &lt;/MetaInfo&gt;   
        '''  &lt;/head&gt;
        '''  &lt;body&gt;
        '''  
        '''  &lt;/body&gt;
        '''&lt;/html&gt;.
        ''' </summary>
        Friend ReadOnly Property HtmlHead() As String
            Get
                Return ResourceManager.GetString("HtmlHead", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to \documentclass[a4paper,oneside]{book}
        '''\usepackage{ucs}
        '''\usepackage[utf8]{inputenc}
        '''\usepackage{textcomp}
        '''\usepackage{array}
        '''\usepackage[dvips]{graphicx}
        ''' 
        '''\setlength{\oddsidemargin}{0.75in}
        '''\addtolength{\oddsidemargin}{-1in}
        '''\setlength{\topmargin}{1in}
        '''\addtolength{\topmargin}{-1in}
        '''\setlength{\marginparsep}{0.05in}
        '''\setlength{\marginparwidth}{1.2in}
        '''\setlength{\textwidth}{159mm}
        '''\setlength{\textheight}{216mm}
        '''
        '''\setlength{\parindent}{0in}
        '''\setlength{\parskip}{2ex plus 0ex minus 0ex}
        ''' 
        '''\newcommand{\unusedtitle}[1]{\chapter{#1}
        '''\setcounter{secnumdepth}{-1}
        '''}
        ''' 
        '''%Insert .eps images
        '''%\efig{Image width [in]}{Floating ob [rest of string was truncated]&quot;;.
        ''' </summary>
        Friend ReadOnly Property LatexHeader() As String
            Get
                Return ResourceManager.GetString("LatexHeader", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Outcome() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Outcome", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property RMP_Add() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("RMP_Add", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property RMP_Del() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("RMP_Del", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property RMP_Edit() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("RMP_Edit", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property RMP_Help() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("RMP_Help", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.IO.UnmanagedMemoryStream similar to System.IO.MemoryStream.
        '''</summary>
        Friend ReadOnly Property Shift() As System.IO.UnmanagedMemoryStream
            Get
                Return ResourceManager.GetStream("Shift", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Provide Note A Title.
        '''</summary>
        Friend ReadOnly Property strGiveNoteATitle() As String
            Get
                Return ResourceManager.GetString("strGiveNoteATitle", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property yR_Bigger() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("yR_Bigger", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property yR_Play() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("yR_Play", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property yR_Smaller() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("yR_Smaller", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property yw_Char() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("yw_Char", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property yw_config() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("yw_config", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property yw_Exit() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("yw_Exit", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property yw_Item() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("yw_Item", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property yw_Location() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("yw_Location", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property yw_Next() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("yw_Next", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property yw_Note_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("yw_Note_16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property yw_Note_16_ico() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("yw_Note_16_ico", resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property yw_Prev() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("yw_Prev", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property yw_Print() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("yw_Print", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property yw_Save() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("yw_Save", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property yw_Scene() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("yw_Scene", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property yw_Scene_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("yw_Scene_16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property yw_Scene_16_ico() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("yw_Scene_16_ico", resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property yw_Scene_ico() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("yw_Scene_ico", resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property ywChapterOther_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ywChapterOther_16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property yWriter5() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("yWriter5", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property yWriter5_Ico() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("yWriter5_Ico", resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property yWriter5Splash() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("yWriter5Splash", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
