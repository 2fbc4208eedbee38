' Stand-in for the maker's LibLorbeto library (LibLorbetoWin part): About and registration dialogs, licence check (clsDecrypt, clsReg).

Namespace LibLorbetoWin

  ''' <summary>Plain About box: program title and version, and an optional Register link.</summary>
  Public Class frmAbout
    Inherits Form

    Private ReadOnly lnkRegister As New LinkLabel With {.Location = New Point(12, 80), .AutoSize = True, .Visible = False}
    Private strUrl As String = ""

    Public Sub New()
      SetUp(Me, "About " & App.App.Title, 320, 150)
      Dim cmdOK As New Button With {.Text = "OK", .DialogResult = DialogResult.OK, .Location = New Point(233, 115)}
      Controls.AddRange({New Label With {.Text = App.App.Title & vbCrLf & "Version " & App.App.Version, .Location = New Point(12, 12), .Size = New Size(296, 60)},
                         lnkRegister, cmdOK})
      AcceptButton = cmdOK
      CancelButton = cmdOK
      AddHandler lnkRegister.LinkClicked, Sub(s, e) Globals.cWWW.WebSiteVisit(strUrl)
    End Sub

    Friend Shared Sub SetUp(f As Form, Title As String, Width As Integer, Height As Integer)
      f.Text = Title
      f.FormBorderStyle = FormBorderStyle.FixedDialog
      f.MaximizeBox = False
      f.MinimizeBox = False
      f.ClientSize = New Size(Width, Height)
    End Sub

    Public Sub ChangeDonateToRegister(Url As String, ProgName As String)
      strUrl = Url
      lnkRegister.Text = "Register " & ProgName
      lnkRegister.Visible = True
    End Sub

  End Class

  ''' <summary>Name/serial entry stored as typed in RegName/RegSer; never makes the program registered.</summary>
  Public Class frmReg
    Inherits Form

    Private ReadOnly txtName As New TextBox With {.Location = New Point(70, 12), .Width = 240, .Text = Globals.cSettings.sGet("RegName", "")}
    Private ReadOnly txtSerial As New TextBox With {.Location = New Point(70, 42), .Width = 240, .Text = Globals.cSettings.sGet("RegSer", "")}

    Public Sub New(ProgramPrefix As String, ProgName As String)
      frmAbout.SetUp(Me, "Register " & ProgName, 324, 110)
      Dim cmdOK As New Button With {.Text = "OK", .Location = New Point(154, 75)}
      Dim cmdCancel As New Button With {.Text = "Cancel", .DialogResult = DialogResult.Cancel, .Location = New Point(235, 75)}
      Controls.AddRange({New Label With {.Text = "Name", .Location = New Point(12, 15), .AutoSize = True}, txtName,
                         New Label With {.Text = "Serial", .Location = New Point(12, 45), .AutoSize = True}, txtSerial, cmdOK, cmdCancel})
      AcceptButton = cmdOK
      CancelButton = cmdCancel
      AddHandler cmdOK.Click, Sub(s, e)
                                Globals.cSettings.sSet("RegName", txtName.Text)
                                Globals.cSettings.sSet("RegSer", txtSerial.Text)
                                DialogResult = DialogResult.OK
                              End Sub
    End Sub

  End Class

  ''' <summary>Licence stand-in: decodes nothing.</summary>
  Public Class clsDecrypt
    Public Function DecryptWithUnwrapW(Value As String) As String
      Return ""
    End Function
  End Class

  ''' <summary>Licence-server stand-in: always refuses.</summary>
  Public Class clsReg
    Public Function PassedReg(Prefix As String, Name As String, Serial As String) As Boolean
      Return False
    End Function
  End Class

End Namespace
