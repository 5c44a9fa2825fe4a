Imports System.Windows.Forms
Public Class Probe
    <Fact>
    Public Sub ProbeMsgBox()
        Dim t As New Threading.Thread(Sub()
                                          Dim tm As New Timer With {.Interval = 200}
                                          AddHandler tm.Tick, Sub()
                                                                  For Each f As Form In Application.OpenForms
                                                                      Console.WriteLine("FORM " & f.GetType().FullName & " text=" & f.Text)
                                                                      For Each fi In f.GetType().GetFields(Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance Or Reflection.BindingFlags.DeclaredOnly)
                                                                          Console.WriteLine("  " & fi.Name & " : " & fi.FieldType.Name & " = " & CStr(If(fi.GetValue(f), "").ToString()))
                                                                      Next
                                                                      For Each c As Control In f.Controls
                                                                          Console.WriteLine("  ctl " & c.GetType().Name & " " & c.Text)
                                                                      Next
                                                                      f.DialogResult = DialogResult.No
                                                                  Next
                                                              End Sub
                                          tm.Start()
                                          Dim r = MsgBox("hello there", MsgBoxStyle.YesNo)
                                          Console.WriteLine("RESULT " & r.ToString())
                                      End Sub)
        t.SetApartmentState(Threading.ApartmentState.STA)
        t.Start() : t.Join()
    End Sub
End Class
