/*
 * Declares a COM-visible, late-bound IDispatch interface whose two members script callers reach
 * through their fixed dispatch IDs.
 */
using System;
using System.Runtime.InteropServices;

namespace melbeDex.Extensions.Database
{
    [Guid("F1882463-9F0D-4C68-B19E-04FC235B964F")]
    [ComVisible(true)]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface iDatabaseMethods
    {
        [DispId(2)]
        void CallTestEvent(string sMessage);
        [DispId(3)]
        string TestFunction(string sInput);
    }
}
