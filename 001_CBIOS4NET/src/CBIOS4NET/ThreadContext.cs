using System;
using System.Threading;

namespace CBIOS4NET
{
	/// <summary>
	///   Wrapper class for running code in threads.
	/// </summary>
	internal class ThreadContext : IDisposable
	{
		/// <summary>
		///   Create a thread.
		/// </summary>
		public ThreadContext()
		{
			// The worker starts at once and waits on _doInvoke; as a background thread it does not
			// keep the process alive.
			_end = false;
			_doInvoke = new EventWaitHandle(false, EventResetMode.AutoReset);
			_doResponse = new EventWaitHandle(false,EventResetMode.AutoReset);
			_thread = new Thread(new ThreadStart(ThreadProc));
			_thread.IsBackground = true;
			_thread.Start();
		}

		private Thread _thread;

		private volatile bool _end;

		/// <summary>
		///   true if a thread exist in this context
		/// </summary>
		public bool IsValid
		{
			get
			{
				return _thread != null;
			}
		}

		public bool InvokeRequired
		{
			get
			{
				return Thread.CurrentThread != _thread;
			}
		}

		EventWaitHandle _doInvoke = null;

		Delegate _invokeDeleg;

		object[] _invokeParams;

		EventWaitHandle _doResponse = null;

		volatile Exception _responseException;

		object _responseResult;

		/// <summary>
		/// Runs deleg on the worker thread and blocks until it finishes. Requests pass through one
		/// set of shared fields, so only one Invoke may be in progress per context.
		/// </summary>
		public object Invoke(Delegate deleg, object[] @params)
		{
			// A call from the worker thread would wait on itself forever; callers must check
			// InvokeRequired first.
			System.Diagnostics.Trace.Assert(Thread.CurrentThread != _thread);
			try
			{
				_responseException = null;
				_invokeDeleg = deleg;
				_invokeParams = @params;
				_doInvoke.Set();
				_doResponse.WaitOne();
				Exception exception = _responseException;
				if (null != exception)
				{
					// Exceptions from the worker are thrown again on the calling thread, which
					// loses the original stack trace.
					throw exception;
				}
				else
				{
					return _responseResult;
				}
			}
			finally
			{
				_responseException = null;
				_invokeDeleg = null;
				_invokeParams = null;
				_responseResult = null;
			}
		}


		private void ThreadProc()
		{
			while (!_end)
			{
				// Returning from the wait (no timeout) also happens on shutdown; the null
				// delegate check then lets the loop see _end and exit.
				if (_doInvoke.WaitOne(Timeout.Infinite, true))
				{
					try
					{
						if (null != _invokeDeleg)
						{
							_responseResult = _invokeDeleg.DynamicInvoke(_invokeParams);
						}
					}
					catch (Exception e)
					{
						// DynamicInvoke wraps errors in TargetInvocationException, so the inner
						// exception is kept as the real cause; an error of DynamicInvoke itself has
						// no inner exception and is kept as it is.
						_responseException = e.InnerException ?? e;
					}
					finally
					{
						_doResponse.Set();
					}
				}
			}

		}

		private void CloseThread()
		{
			if (null != _thread)
			{
				// The flag is set before signalling so the woken loop exits and Join returns; the
				// handles are closed only after the thread has stopped.
				_end = true;
				_doInvoke.Set();
				_thread.Join();
				_thread = null;
				if (null != _doInvoke) _doInvoke.Close();
				if (null != _doResponse) _doResponse.Close();
				_thread = null;
				_doInvoke = null;
				_doResponse = null;
			}
			
		}

		#region IDisposable Members

		protected virtual void Dispose(bool why)
		{
			if (why)
			{
				CloseThread();
			}
		}

		/// <summary> IDisposable Dispose </summary>
		public void Dispose()
		{
			Dispose(true); 
			GC.SuppressFinalize(this);
		}


		#endregion
	}


}
