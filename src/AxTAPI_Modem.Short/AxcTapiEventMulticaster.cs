/*
 * Receives the modem component's event callbacks through the __cTapi interface and forwards each
 * one to the owning AxcTapi. Every callback packs its arguments into an event-arguments object and
 * calls the matching Raise method on the parent, passing the parent as sender, so handlers see the
 * AxcTapi control rather than this sink.
 */
namespace AxTAPI_Modem
{
  using System;
  using System.Runtime.InteropServices;
  
  
  /// <summary>
  /// With ClassInterfaceType.None, COM reaches this class only through the interfaces it
  /// implements, here __cTapi.
  /// </summary>
  [ClassInterface(ClassInterfaceType.None)]
  public class AxcTapiEventMulticaster : TAPI_Modem.__cTapi
  {
    
    /// <summary>
    /// Set once by the constructor; a null parent makes every callback throw
    /// NullReferenceException.
    /// </summary>
    private AxcTapi parent;
    
    public virtual void ProcNumber(int procNumber, int resultNumber)
    {
      // Both integers are passed through unchanged, with no range check here.
      __cTapi_ProcNumberEvent e = new __cTapi_ProcNumberEvent(procNumber, resultNumber);
      parent.RaiseOnProcNumber(parent, e);
    }
    
    public virtual void Dialing()
    {
      EventArgs e = new EventArgs();
      parent.RaiseOnDialing(parent, e);
    }
    
    public virtual void IncomingCall()
    {
      EventArgs e = new EventArgs();
      parent.RaiseOnIncomingCall(parent, e);
    }
    
    public virtual void Ring(int ringNumber)
    {
      __cTapi_RingEvent e = new __cTapi_RingEvent(ringNumber);
      parent.RaiseOnRing(parent, e);
    }
    
    public virtual void Connected()
    {
      EventArgs e = new EventArgs();
      parent.RaiseOnConnected(parent, e);
    }
    
    public virtual void CallerID(string callerName, string callerNumber)
    {
      __cTapi_CallerIDEvent e = new __cTapi_CallerIDEvent(callerName, callerNumber);
      parent.RaiseOnCallerID(parent, e);
    }
    
    public virtual void MonitorDigit(string digit)
    {
      __cTapi_MonitorDigitEvent e = new __cTapi_MonitorDigitEvent(digit);
      parent.RaiseOnMonitorDigit(parent, e);
    }
    
    public virtual void DoneGenerateDigits()
    {
      EventArgs e = new EventArgs();
      parent.RaiseOnDoneGenerateDigits(parent, e);
    }
    
    public virtual void Disconnected()
    {
      EventArgs e = new EventArgs();
      parent.RaiseOnDisconnected(parent, e);
    }
    
    public virtual void Idle()
    {
      EventArgs e = new EventArgs();
      parent.RaiseOnIdle(parent, e);
    }
    
    /// <summary>
    /// Constructs a class instance with a certain parent
    /// </summary>
    public AxcTapiEventMulticaster(AxcTapi parent)
    {
      this.parent = parent;
    }
  }
}
