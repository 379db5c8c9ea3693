' Acts as a one-shot launcher: the form reads a keyword from the command line, maps it to a web
' page address, opens that address through the shell and then terminates the process without ever
' showing a window. The keyword is taken from the text before the first slash of the raw argument
' string. Any keyword that matches no branch, including an empty command line, opens the default
' home page. Any runtime error ends the process silently.
Imports System.Windows 

Public Class frmMain 
    ''' <summary>
    ''' All of the form's work happens inside Load, and every path through it ends in End, so the
    ''' form never becomes visible.
    ''' </summary>
    Private Sub frmMain_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' A failure in argument parsing or in Process.Start jumps to done, which ends the process
        ' with no message.
        On Error GoTo done
        ' This is the fallback address used when the keyword matches none of the branches below.
        Dim sUrl As String = "http://www.evlarix.example"
        ' Element 0 is the text before any slash. For example, "Buy_DJAudioEditor/x" yields
        ' "Buy_DJAudioEditor", while "/Buy" yields an empty string, so it falls back to the
        ' default address.
        Dim sArguments As String = GetCommandLineArgs(0)

        ' Each branch only replaces sUrl. A keyword with no branch of its own, such as
        ' "Buy_PCImageEditor", keeps the default address.
        If sArguments = "DJMusicMixer" Then
            sUrl = "http://www.evlarix.example/dj-music-mixer.html"
        ElseIf sArguments = "DJAudioEditor" Then
            sUrl = "http://www.evlarix.example/dj-audio-editor.html"
        ElseIf sArguments = "VideoConverterPro" Then
            sUrl = "http://www.evlarix.example/video-converter-pro.html"
        ElseIf sArguments = "AudioConverterPro" Then
            sUrl = "http://www.evlarix.example/audio-converter-pro.html"
        ElseIf sArguments = "PCImageEditor" Then
            sUrl = "http://www.evlarix.example/pc-image-editor.html"
        ElseIf sArguments = "GIFToFlashConverter" Then
            sUrl = "http://www.evlarix.example/gif-to-flash-converter.html"
        ElseIf sArguments = "Uninstall_DJMusicMixer" Then
            sUrl = "http://www.evlarix.example/uninstall/dj-music-mixer.html"
        ElseIf sArguments = "Uninstall_DJAudioEditor" Then
            sUrl = "http://www.evlarix.example/uninstall/dj-audio-editor.html"
        ElseIf sArguments = "Uninstall_VideoConverterPro" Then
            sUrl = "http://www.evlarix.example/uninstall/video-converter-pro.html"
        ElseIf sArguments = "Uninstall_AudioConverterPro" Then
            sUrl = "http://www.evlarix.example/uninstall/audio-converter-pro.html"
        ElseIf sArguments = "Uninstall_PCImageEditor" Then
            sUrl = "http://www.evlarix.example/uninstall/pc-image-editor.html"
        ElseIf sArguments = "Uninstall_GIFToFlashConverter" Then
            sUrl = "http://www.evlarix.example/uninstall/gif-to-flash-converter.html"
        ElseIf sArguments = "Buy_DJMusicMixer" Then
            sUrl = "http://www.evlarix.example/purchase/buy-dj-music-mixer.html"
        ElseIf sArguments = "Buy_DJAudioEditor" Then
            sUrl = "http://www.evlarix.example/purchase/buy-dj-audio-editor.html"
        ElseIf sArguments = "Buy_VideoConverterPro" Then
            sUrl = "http://www.evlarix.example/purchase/buy-video-converter-pro.html"
        ElseIf sArguments = "Buy_AudioConverterPro" Then
            sUrl = "http://www.evlarix.example/purchase/buy-audio-converter-pro.html"
        ElseIf sArguments = "Buy_GIFToFlashConverter" Then
            sUrl = "http://www.evlarix.example/purchase/buy-gif-to-flash-converter.html"
        ElseIf sArguments = "Help_DJMusicMixer" Then
            sUrl = "http://www.evlarix.example/support/dj-music-mixer-help.html"
        ElseIf sArguments = "Help_DJAudioEditor" Then
            sUrl = "http://www.evlarix.example/support/dj-audio-editor-help.html"
        ElseIf sArguments = "Help_VideoConverterPro" Then
            sUrl = "http://www.evlarix.example/support/video-converter-pro-help.html"
        ElseIf sArguments = "Help_AudioConverterPro" Then
            sUrl = "http://www.evlarix.example/support/audio-converter-pro-help.html"
        ElseIf sArguments = "Help_GIFToFlashConverter" Then
            sUrl = "http://www.evlarix.example/support/gif-to-flash-converter-help.html"
        ElseIf sArguments = "Update_DJMusicMixer" Then
            sUrl = "http://www.evlarix.example/download/update-dj-music-mixer.html"
        ElseIf sArguments = "Update_DJAudioEditor" Then
            sUrl = "http://www.evlarix.example/download/update-dj-audio-editor.html"
        ElseIf sArguments = "Update_VideoConverterPro" Then
            sUrl = "http://www.evlarix.example/download/update-video-converter-pro.html"
        ElseIf sArguments = "Update_AudioConverterPro" Then
            sUrl = "http://www.evlarix.example/download/update-audio-converter-pro.html"
        ElseIf sArguments = "Update_PCImageEditor" Then
            sUrl = "http://www.evlarix.example/download/update-pc-image-editor.html"
        ElseIf sArguments = "Update_GIFToFlashConverter" Then
            sUrl = "http://www.evlarix.example/download/update-gif-to-flash-converter.html"
        ElseIf sArguments = "GooglePlus" Then
            sUrl = "http://plus.google.com/+Evlarix"
        ElseIf sArguments = "Facebook" Then
            sUrl = "http://www.facebook.com/EvlaRix"
        ElseIf sArguments = "Twitter" Then
            sUrl = "http://twitter.com/EvlaRix"
        ElseIf sArguments = "Buy" Then
            sUrl = "http://www.evlarix.example/buy.html"
        ElseIf sArguments = "ContactUs" Then
            sUrl = "http://www.evlarix.example/support.html"
        ElseIf sArguments = "EULA" Then
            sUrl = "http://www.evlarix.example/license-policy.html"
        End If

        ' With a plain address string, Process.Start asks the shell to open it, which normally
        ' uses the default browser.
        Process.Start(sUrl)
        End
' Reached only through On Error. It also terminates, so both the success path and the failure path
' leave the program.
done:
        End

    End Sub

    ''' <summary>
    ''' Command() returns the argument text after the executable path, and splitting it on "/"
    ''' always gives at least one element, so index 0 in Load is always valid.
    ''' </summary>
    Public Function GetCommandLineArgs() As String()
        Dim argSeparator As String = "/"

        Return Microsoft.VisualBasic.Command().Split(argSeparator.ToCharArray())
    End Function

End Class
