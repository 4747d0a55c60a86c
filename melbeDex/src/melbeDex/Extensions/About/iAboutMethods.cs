/*
 * Exposes to COM clients, through IDispatch with fixed dispatch IDs 1 to 3, two write-only string
 * properties and the parameterless ShowAboutDialog method.
 */
using System;
using System.Runtime.InteropServices;

namespace melbeDex.Extensions.About
{
    [Guid("7E0F4B2A-3C61-4D8E-9A57-1B2C3D4E5F60")]
    [ComVisible(true)]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface iAboutMethods
    {
        [DispId(1)]
        string SoftwareVersion { set; }
        [DispId(2)]
        string ReleaseDate { set; }
        [DispId(3)]
        void ShowAboutDialog();
    }
}
