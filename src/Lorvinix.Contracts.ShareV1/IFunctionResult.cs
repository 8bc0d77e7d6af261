using System;

namespace Lorvinix.Contracts.ShareV1
{
    /// <summary>
    /// 功能结果接口
    /// </summary>
    public interface IFunctionResult
    {
        /// <summary>
        /// 获取实例
        /// </summary>
        IFunctionResult getSelf();
        /// <summary>
        /// Flag 0:成功
        /// </summary>
        int mResult { get; }
        /// <summary>
        /// 进度值
        /// </summary>
        int mStatus { get; }
        /// <summary>
        /// 值
        /// </summary>
        object mValue { get; set; }
        /// <summary>
        /// 时间
        /// </summary>
        DateTime mTime { get; set; }
        /// <summary>
        /// 消息
        /// </summary>
        string mInfo { get; set; }
        /// <summary>
        /// 异常
        /// </summary>
        Exception mException { get; set; }
        /// <summary>
        /// 添加扩展数据
        /// </summary>
        void addExtend(string pKey, object pValue);
        /// <summary>
        /// 获取扩展数据
        /// </summary>
        object getExtend(string pKey, object pDefault = null);
        /// <summary>
        /// 获取异常消息
        /// </summary>
        string getExceptionInfo();
        /// <summary>
        /// 获取带异常的消息
        /// </summary>
        string getInfoWithException();
        /// <summary>
        /// 设置自定义数据
        /// </summary>
        void setCustomData<TCustom>(TCustom pCustomData);
        /// <summary>
        /// 获取自定义数据
        /// </summary>
        TCustom getCustomData<TCustom>();
        /// <summary>
        /// 消息已展示未
        /// </summary>
        bool mMsgShowed { get; set; }
        /// <summary>
        /// 回调函数
        /// </summary>
        System.Threading.ParameterizedThreadStart mCallBack { get; set; }
    }
}
