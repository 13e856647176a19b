/*
 * Wraps the run, stop and pause controls of a DirectShow graph, and runs a background thread that
 * plays a graph in a loop. GraphPlay, GraphStop and GraphPause cast the graph to IMediaControl and
 * report failures as DSException. PlayLoopStart hands the graph and a callback to PlayLoopMain on
 * a new thread; at each end of stream that thread asks the callback whether to stop, and otherwise
 * rewinds. The thread leaves once the graph is no longer running, which lets PlayLoopStop, called
 * after GraphStop, join it.
 */
using System;
using System.Threading;

using DSInterface;





namespace DShowLib
{
    //////////////////////////////////////////////////////////////////////
    //↓動画再生用モジュール
    //////////////////////////////////////////////////////////////////////

    public static class DSUtilityPlay
    {
        /// <summary>
        /// [概 要] グラフを実行状態にする。
        /// </summary>
        /// <param name="Grp">実行状態にするグラフのインスタンス。</param>
        /// <remarks>
        /// [機 能]実行状態にする。
        /// [参 照先] IMediaControl::Run の説明
        /// [注意事項] なし
        /// </remarks>
        public static void GraphPlay(IGraphBuilder Grp)
        {
            // A null graph is ignored rather than reported; GraphStop and GraphPause behave the
            // same way.
            if (Grp == null)
            {
                return;
            }

            try
            {
                // The graph manager exposes IMediaControl, so the same object is cast instead of
                // queried separately.
                IMediaControl Ctl = (IMediaControl)Grp;

                // 再生開始
                Ctl.Run();
            }
            catch (Exception ex)
            {
                throw new DSUtilityException.DSException(ex, "再生に失敗しました。");
            }
        }


        /// <summary>
        /// [概 要] グラフを停止状態にする。
        /// </summary>
        /// <param name="Grp">停止状態にするグラフのインスタンス。</param>
        /// <remarks>
        /// [機 能]停止状態にする。
        /// [参 照先] IMediaControl::Stop の説明
        /// [注意事項] なし
        /// </remarks>
        public static void GraphStop(IGraphBuilder Grp)
        {
            if (Grp == null)
            {
                return;
            }

            try
            {
                IMediaControl Ctl = (IMediaControl)Grp;

                // 停止する
                Ctl.Stop();
            }
            catch (Exception ex)
            {
                throw new DSUtilityException.DSException(ex, "停止に失敗しました。");
            }
        }


        /// <summary>
        /// [概 要] グラフを一時停止状態にする。
        /// </summary>
        /// <param name="Grp">一時停止状態にするグラフのインスタンス。</param>
        /// <remarks>
        /// [機 能]一時停止状態にする。
        /// [参 照先] IMediaControl::Pause の説明
        /// [注意事項] なし
        /// </remarks>
        public static void GraphPause(IGraphBuilder Grp)
        {
            if (Grp == null)
            {
                return;
            }

            try
            {
                IMediaControl Ctl = (IMediaControl)Grp;

                // 一時停止する
                Ctl.Pause();
            }
            catch (Exception ex)
            {
                throw new DSUtilityException.DSException(ex, "一時停止に失敗しました。");
            }
        }

        /// <summary>
        /// [概 要] グラフの繰返再生用スレッドを開始する。
        /// </summary>
        /// <param name="Grp">繰返再生を行うグラフのインスタンス。</param>
        /// <param name="Callback">
        /// コールバックで渡すメソッドのインスタンス。
        /// </param>
        /// <returns>スレッド開始したスレッドインスタンス</returns>
        /// <remarks>
        /// [機 能]スレッドを開始する。
        /// </remarks>
        public static Thread PlayLoopStart(IGraphBuilder Grp, DelegatePlayLoop Callback = null)
        {
            // The graph and callback travel to the thread in one object because a
            // ParameterizedThreadStart accepts a single argument.
            PlayLoopData plData = new PlayLoopData();
            plData.Graph = Grp;
            plData.Callback = Callback;

            // スレッドを作成し開始
            Thread PlayLoopThread = null;
            // This is a foreground thread, so it keeps the process alive until PlayLoopMain
            // returns.
            PlayLoopThread = new Thread(PlayLoopMain);
            PlayLoopThread.Start(plData);

            return PlayLoopThread;
        }


        /// <summary>
        /// [概 要]PlayLoop関数スレッドを停止する。
        /// </summary>
        /// <remarks>
        /// [機 能]スレッドを終了する。
        /// [参 照先]
        /// [注意事項]このメソッドは、スレッドが完全に終了するまで
        /// 待機する。
        /// </remarks>
        public static void PlayLoopStop(Thread PlayLoopThread)
        {
            if (PlayLoopThread != null)
            {
                // Blocks until PlayLoopMain returns; after the graph stops, this can take up to
                // one 1000 ms wait.
                PlayLoopThread.Join();
            }
        }

        /// <summary>
        /// [概要]繰返再生を停止する為のデリゲート。
        /// </summary>
        /// <remarks>戻値がTrueならばストリームの再生を停止する</remarks>
        public delegate bool DelegatePlayLoop();

        private static void PlayLoopMain(object PLData)
        {
            int EvCode = 0;
            // Every exception inside the loop is swallowed, so the thread ends silently on errors.
            try
            {
                PlayLoopData plData = PLData as PlayLoopData;

                if (plData == null)
                {
                    return;
                }

                IMediaEvent Evt = plData.Graph as IMediaEvent;
                IGraphBuilder Grp = plData.Graph;

                if (Evt == null || Grp == null)
                {
                    return;
                }

                // 再生終了まで待機
                while (true)
                {
                    // Waits in slices of 1000 ms so that the graph state can be checked between
                    // waits.
                    int Ret = Evt.WaitForCompletion(1000, ref EvCode);
                    if (Ret == DSConst.S_OK)
                    {
                        // 再生終了していたら
                        if (EvCode == DSConst.EC_COMPLETE)
                        {
                            IMediaPosition mp = Grp as IMediaPosition;
                            // Looping needs IMediaPosition; without it the thread ends at the
                            // first end of stream. A null callback means the file loops until the
                            // graph is stopped.
                            if (mp != null)
                            {
                                // コールバックメソッドを実行し戻り値がtrueならば抜ける
                                if (plData.Callback != null && plData.Callback() == true)
                                {
                                    return;
                                }
                                // 先頭に移動
                                mp.put_CurrentPosition(0);
                                // After rewinding to position 0 the graph keeps running, so
                                // waiting again catches the next end of stream.
                                continue; //再び待機
                            }

                            return;
                        }

                        // それ以外はエラーかユーザー停止なのでこのメソッドを抜ける
                        return;
                    }
                    else
                    {
                        // 再生状態チェック
                        DSConst.FILTER_STATE state = DSUtility.GetGraphState(Grp);
                        // A timeout while the graph is running or about to run simply waits again;
                        // any other state means that it was stopped or paused, so the thread
                        // exits.
                        if (state == DSConst.FILTER_STATE.Running || state == DSConst.FILTER_STATE.BusyToRunning)
                        {
                            // 待機中はループ
                            continue;
                        }
                        else
                        {
                            // それ以外はユーザー停止なので抜ける
                            return;
                        }
                    }
                }
            }
            catch (Exception)
            {
            }
        }

        // スレッドに渡すデータ管理クラス
        private class PlayLoopData
        {
            // 繰り返し再生に使うグラフ
            public IGraphBuilder Graph;
            // ユーザ停止用のコールバックメソッド
            public DelegatePlayLoop Callback;
        }
    }
}
