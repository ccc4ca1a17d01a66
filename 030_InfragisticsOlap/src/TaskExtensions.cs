using System;
using System.Threading.Tasks;

namespace Infragistics.Olap
{
    /// <summary>
    /// TaskExtensions provides helper methods to work with <see cref="Task{TResult}"/> instances.
    /// </summary>
    public static class TaskExtensions
    {
        /// <summary>
        /// Continues a <see cref="Task"/> execution by applying the <paramref name="continuationFunction"/> to the results of the <paramref name="task"/>
        /// </summary>
        /// <typeparam name="TResult"></typeparam>
        /// <param name="task">Input task for continuation</param>
        /// <param name="continuationFunction">Function to apply</param>
        /// <returns></returns>
        public static Task<TResult> ContinueWithTask<TResult>(this Task task, Func<Task, Task<TResult>> continuationFunction)
        {
            var tcs = new TaskCompletionSource<TResult>();
            task.ContinueWith(t =>
                                  {
                                      if (t.Exception == null)
                                      {
                                          try
                                          {
                                              continuationFunction(t).ContinueWith(t1 =>
                                                                                       {
                                                                                           if (t1.IsCanceled)
                                                                                           {
                                                                                               tcs.SetCanceled();
                                                                                           }
                                                                                           else if (t1.Exception == null)
                                                                                           {
                                                                                               tcs.SetResult(t1.Result);
                                                                                           }
                                                                                           else
                                                                                           {
                                                                                               tcs.SetException(t1.Exception);
                                                                                           }
                                                                                       });
                                          }
                                          catch (Exception e)
                                          {
                                              tcs.SetException(e); 
                                          }
                                      }
                                      else
                                      {
                                          tcs.SetException(t.Exception);
                                      }
                                  });
            return tcs.Task;
        }

        /// <summary>
        /// Continues a <see cref="Task"/> execution by applying the <paramref name="continuationFunction"/> to the results of the <paramref name="task"/>
        /// </summary>
        /// <typeparam name="TResult1">The Task result type of the input task of the <paramref name="continuationFunction"/>.</typeparam>
        /// <typeparam name="TResult2">The Task result type of the task returned from the <paramref name="continuationFunction"/>.</typeparam>
        /// <param name="task">Input task for continuation</param>
        /// <param name="continuationFunction"></param>
        /// <returns></returns>
        public static Task<TResult2> ContinueWithTask<TResult1, TResult2>(this Task<TResult1> task, Func<Task<TResult1>, Task<TResult2>> continuationFunction)
        {
            return ContinueWithTask<TResult2>(task, t => continuationFunction((Task<TResult1>) t));
        }
    }
}
