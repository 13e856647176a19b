using System;
using System.Collections.Generic;
using System.Runtime.InteropServices;
using DSInterface;

namespace DShowLib
{
    /// <summary>
    /// [概 要] DirectShowのグラフ・フィルタ・ピンを扱う関数群。
    /// </summary>
    public static class DSUtility
    {
        /// <summary>
        /// [概 要] カテゴリに登録されたフィルタの情報。
        /// </summary>
        public struct FILTERINFORMATION
        {
            /// <summary>フィルタのフレンドリ名</summary>
            public string Name { get; set; }
        }

        /// <summary>
        /// [概 要] カテゴリに登録されたフィルタを列挙する。
        /// </summary>
        /// <param name="Category">フィルタカテゴリのGUID文字列(DSConst.FilterCategoryGUID)</param>
        /// <returns>列挙順のフィルタ情報。カテゴリが空なら空のリスト。</returns>
        public static List<FILTERINFORMATION> EnumFilters(string Category)
        {
            List<FILTERINFORMATION> Filters = new List<FILTERINFORMATION>();
            foreach (IMoniker Mon in EnumMonikers(Category))
            {
                try
                {
                    FILTERINFORMATION Info = new FILTERINFORMATION();
                    Info.Name = GetFriendlyName(Mon);
                    Filters.Add(Info);
                }
                finally
                {
                    IMoniker M = Mon;
                    ReleaseInstance(ref M);
                }
            }
            return Filters;
        }

        /// <summary>
        /// [概 要] 新しいフィルタグラフを作成する。
        /// </summary>
        public static IGraphBuilder CreateNewGraph()
        {
            try
            {
                return (IGraphBuilder)new FilterGraph();
            }
            catch (Exception ex)
            {
                throw new DSUtilityException.DSException(ex, "フィルタグラフを作成できません。");
            }
        }

        /// <summary>
        /// [概 要] カテゴリのIndex番目(EnumFiltersの順)のフィルタを作成しグラフに追加する。
        /// </summary>
        public static IBaseFilter AddFilter(IGraphBuilder Grp, string Category, int Index, string Name)
        {
            List<IMoniker> Mons = EnumMonikers(Category);
            try
            {
                if (Index < 0 || Index >= Mons.Count)
                {
                    throw new DSUtilityException.DSException("指定されたフィルタがありません。");
                }

                object Obj;
                Guid Iid = typeof(IBaseFilter).GUID;
                Mons[Index].BindToObject(null, null, ref Iid, out Obj);
                IBaseFilter Flt = (IBaseFilter)Obj;
                Grp.AddFilter(Flt, Name);
                return Flt;
            }
            finally
            {
                for (int I = 0; I < Mons.Count; I++)
                {
                    IMoniker M = Mons[I];
                    ReleaseInstance(ref M);
                }
            }
        }

        /// <summary>
        /// [概 要] フィルタの指定方向のピンのうち、Index番目のピンを返す。
        /// </summary>
        public static IPin FindPin(IBaseFilter Flt, int Index, DSConst.PIN_DIRECTION Direction)
        {
            IEnumPins Etr = null;
            try
            {
                Flt.EnumPins(out Etr);
                IPin Pin;
                int Fch;
                int Count = 0;
                while (Etr.Next(1, out Pin, out Fch) == DSConst.S_OK && Fch == 1)
                {
                    DSConst.PIN_DIRECTION Dir;
                    Pin.QueryDirection(out Dir);
                    if (Dir == Direction)
                    {
                        if (Count == Index)
                        {
                            return Pin;
                        }
                        Count++;
                    }
                    ReleaseInstance(ref Pin);
                }
            }
            finally
            {
                ReleaseInstance(ref Etr);
            }
            throw new DSUtilityException.DSException("ピンが見つかりません。");
        }

        /// <summary>
        /// [概 要] 2つのGUID文字列が同じGUIDを表すか比較する(大文字小文字・括弧は問わない)。
        /// </summary>
        public static bool CompGUIDString(string Guid1, string Guid2)
        {
            return new Guid(Guid1) == new Guid(Guid2);
        }

        /// <summary>
        /// [概 要] ポインタの指す構造体をクラスに読み込む。
        /// </summary>
        public static T PtrToStructure<T>(IntPtr Ptr)
        {
            return Marshal.PtrToStructure<T>(Ptr);
        }

        /// <summary>
        /// [概 要] メディアタイプが持つフォーマットブロックとインターフェイスを解放する。
        /// </summary>
        /// <remarks>解放後はフォーマットを持たないメディアタイプになるので、重ねて呼んでもよい。</remarks>
        public static void DeleteMediaType(ref DSStructure.AM_MEDIA_TYPE mt)
        {
            if (mt.formatPtr != IntPtr.Zero)
            {
                Marshal.FreeCoTaskMem(mt.formatPtr);
                mt.formatPtr = IntPtr.Zero;
                mt.formatSize = 0;
            }
            if (mt.unkPtr != IntPtr.Zero)
            {
                Marshal.Release(mt.unkPtr);
                mt.unkPtr = IntPtr.Zero;
            }
        }

        /// <summary>
        /// [概 要] ピンの現在のフォーマットを取得する。解放はDeleteMediaTypeで行う。
        /// </summary>
        public static DSStructure.AM_MEDIA_TYPE GetFormat(IPin Pin)
        {
            DSStructure.AM_MEDIA_TYPE mt;
            ((IAMStreamConfig)Pin).GetFormat(out mt);
            return mt;
        }

        /// <summary>
        /// [概 要] ピンにフォーマットを設定する。
        /// </summary>
        public static void SetFormat(IPin Pin, DSStructure.AM_MEDIA_TYPE mt)
        {
            ((IAMStreamConfig)Pin).SetFormat(mt);
        }

        /// <summary>
        /// [概 要] インスタンスへの参照を解放し、変数をnullにする。
        /// </summary>
        /// <remarks>COMオブジェクトは参照を解放し、それ以外で破棄できるものは破棄する。</remarks>
        public static void ReleaseInstance<T>(ref T Obj) where T : class
        {
            if (Obj == null)
            {
                return;
            }
            if (Marshal.IsComObject(Obj))
            {
                Marshal.ReleaseComObject(Obj);
            }
            else
            {
                IDisposable D = Obj as IDisposable;
                if (D != null)
                {
                    D.Dispose();
                }
            }
            Obj = null;
        }

        /// <summary>
        /// [概 要] グラフの状態を取得する。
        /// </summary>
        public static DSConst.FILTER_STATE GetGraphState(IGraphBuilder Grp)
        {
            int State;
            int Hr = ((IMediaControl)Grp).GetState(0, out State);
            if (Hr == DSConst.VFW_S_STATE_INTERMEDIATE)
            {
                return (DSConst.FILTER_STATE)(State + (int)DSConst.FILTER_STATE.BusyToStopped);
            }
            return (DSConst.FILTER_STATE)State;
        }

        // カテゴリのデバイスモニカを列挙順に取得する。
        private static List<IMoniker> EnumMonikers(string Category)
        {
            List<IMoniker> Mons = new List<IMoniker>();
            ICreateDevEnum DevEnum = null;
            IEnumMoniker Etr = null;
            try
            {
                DevEnum = (ICreateDevEnum)new SystemDeviceEnum();
                Guid Cat = new Guid(Category);
                // S_FALSE means the category is empty, and no enumerator is returned.
                if (DevEnum.CreateClassEnumerator(ref Cat, out Etr, 0) != DSConst.S_OK)
                {
                    return Mons;
                }
                IMoniker Mon;
                int Fch;
                while (Etr.Next(1, out Mon, out Fch) == DSConst.S_OK && Fch == 1)
                {
                    Mons.Add(Mon);
                }
                return Mons;
            }
            catch (Exception ex)
            {
                throw new DSUtilityException.DSException(ex, "フィルタを列挙できません。");
            }
            finally
            {
                ReleaseInstance(ref Etr);
                ReleaseInstance(ref DevEnum);
            }
        }

        // モニカのプロパティバッグからフレンドリ名を読む。
        private static string GetFriendlyName(IMoniker Mon)
        {
            object Bag;
            Guid Iid = typeof(IPropertyBag).GUID;
            Mon.BindToStorage(null, null, ref Iid, out Bag);
            IPropertyBag PropBag = (IPropertyBag)Bag;
            try
            {
                object Val;
                PropBag.Read("FriendlyName", out Val, null);
                return (string)Val;
            }
            finally
            {
                ReleaseInstance(ref PropBag);
            }
        }
    }
}
