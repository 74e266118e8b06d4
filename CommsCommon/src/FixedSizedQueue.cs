using System.Collections.Concurrent;

namespace CommsCommon
{
    /// <summary>
    /// A thread-safe queue that holds at most Size items; enqueueing past that drops the oldest.
    /// </summary>
    public class FixedSizedQueue<T>
    {
        private readonly ConcurrentQueue<T> _queue = new ConcurrentQueue<T>();
        private readonly object _lockObj = new object();

        public FixedSizedQueue(int size)
        {
            Size = size;
        }

        public int Size { get; private set; }

        public void Enqueue(T item)
        {
            lock (_lockObj)
            {
                _queue.Enqueue(item);
                T dropped;
                while (_queue.Count > Size && _queue.TryDequeue(out dropped))
                {
                }
            }
        }

        public T[] ToArray()
        {
            return _queue.ToArray();
        }
    }
}
