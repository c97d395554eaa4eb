using System;

namespace Privano.Neo.Afp.Biz.Events
{
    /// <summary>
    /// Provides an object that receives notification of an application flow event.
    /// </summary>
    /// <param name="sender">The object that generates the event.</param>
    /// <param name="e">An ApplicationFlowEventArgs object that contains information related to the event.</param>
    public delegate void ApplicationFlowEventHandler(Object sender, ApplicationFlowEventArgs e);
}
