// Stand-in for the RSG.Promise library (not served on NuGet): a small working promise with only
// the members obroRa calls (Then, Finally; Resolve/Reject for the code that makes the promise).
using System;
using System.Collections.Generic;

namespace RSG
{
    public interface IPromise<T>
    {
        IPromise<T> Then(Action<T> onResolved);
        IPromise<T> Finally(Action onComplete);
    }

    public class Promise<T> : IPromise<T>
    {
        private readonly object _sync = new object();
        private readonly List<Action> _waiting = new List<Action>();
        private bool _settled;
        private T _value;
        private Exception _error;

        public void Resolve(T value) { Settle(value, null); }

        public void Reject(Exception error) { Settle(default(T), error); }

        // Then runs only on resolve; a rejection, or an exception thrown by the callback, passes on as the next promise's rejection.
        public IPromise<T> Then(Action<T> onResolved)
        {
            var next = new Promise<T>();
            WhenSettled(() =>
            {
                if (_error != null) { next.Reject(_error); return; }
                try { onResolved(_value); }
                catch (Exception ex) { next.Reject(ex); return; }
                next.Resolve(_value);
            });
            return next;
        }

        // Finally runs either way and passes the outcome on.
        public IPromise<T> Finally(Action onComplete)
        {
            var next = new Promise<T>();
            WhenSettled(() =>
            {
                try { onComplete(); }
                catch (Exception ex) { next.Reject(ex); return; }
                if (_error != null) next.Reject(_error); else next.Resolve(_value);
            });
            return next;
        }

        private void Settle(T value, Exception error)
        {
            List<Action> waiting;
            lock (_sync)
            {
                if (_settled) throw new InvalidOperationException("The promise is already settled.");
                _settled = true;
                _value = value;
                _error = error;
                waiting = new List<Action>(_waiting);
                _waiting.Clear();
            }
            foreach (var callback in waiting) callback();
        }

        private void WhenSettled(Action callback)
        {
            lock (_sync)
            {
                if (!_settled) { _waiting.Add(callback); return; }
            }
            callback();
        }
    }
}
