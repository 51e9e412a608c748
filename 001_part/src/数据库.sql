CREATE TABLE pc (序号 INTEGER PRIMARY KEY AUTOINCREMENT, 机器名 TEXT, 操作系统 TEXT, 操作系统版本 TEXT, cpu TEXT, 内存 TEXT, 主板 TEXT, 显卡 TEXT, 硬盘 TEXT, 串口 TEXT, 网卡 TEXT, 工作组 TEXT, IP地址 TEXT, 视频接口 TEXT, 上次更新时间 TEXT, 监视 TEXT, 走动时间 TEXT, 网卡地址 TEXT);
CREATE TABLE 临时保存表 (序号 INTEGER PRIMARY KEY, 计算机名称 TEXT, 电脑IP TEXT, gjIPFeFEIA90g80gj09jABaeaaebvaetg0ae TEXT);
