#!/usr/bin/env bash
# Creates, in Mono's registry, what Windows and the installation hold and GUIInfo reads: the Run key,
# Windows' GDIProcessHandleQuota, and the installation's IXNOREL key (values already there are kept).
exec csharp -e '
var machine = Microsoft.Win32.Registry.LocalMachine;
machine.CreateSubKey(@"SOFTWARE\Microsoft\Windows\CurrentVersion\Run").Close();
var windows = machine.CreateSubKey(@"SOFTWARE\Microsoft\Windows NT\CurrentVersion\Windows");
if (windows.GetValue("GDIProcessHandleQuota") == null) windows.SetValue("GDIProcessHandleQuota", 10000);
windows.Close();
Microsoft.Win32.Registry.Users.CreateSubKey(@".Default\Software\IXNOREL").Close();
'
