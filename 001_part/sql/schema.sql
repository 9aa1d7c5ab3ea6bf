-- 学生综合测评系统 数据库结构
create table tb_admin (
    adm_id int identity(1,1) primary key,
    username nvarchar(50) not null,
    pwd nvarchar(50) not null,
    realname nvarchar(50),
    address nvarchar(200),
    classid int,
    author nvarchar(10)
);
create table tb_specialty (
    id int identity(1,1) primary key,
    specialty nvarchar(50)
);
create table tb_grade (
    gradeid int identity(1,1) primary key,
    gradename nvarchar(50),
    specialid int
);
create table tb_class (
    classid int identity(1,1) primary key,
    classname nvarchar(50),
    gradeid int,
    specialid int
);
create table tb_nation (
    id int identity(1,1) primary key,
    nation nvarchar(50)
);
create table tb_course (
    id int identity(1,1) primary key,
    course nvarchar(50)
);
create table tb_ClassAndCourseAndTerm (
    id int identity(1,1) primary key,
    courseid int,
    classid int,
    termyear nvarchar(50),
    termdate nvarchar(50),
    teacher nvarchar(50),
    telphone nvarchar(50)
);
create table tb_student (
    studynum nvarchar(50) primary key,
    name nvarchar(50),
    nationid int,
    sex int,
    birthday nvarchar(50),
    address nvarchar(200),
    classid int,
    dorm nvarchar(50),
    contact nvarchar(50),
    familyinfo nvarchar(500),
    familyads nvarchar(200),
    grade nvarchar(50)
);
create table tb_studygrade (
    id int identity(1,1) primary key,
    studynum nvarchar(50),
    classcourseid int,
    grade int
);
create table tb_politics (
    id int identity(1,1) primary key,
    studynum nvarchar(50),
    datedo nvarchar(50),
    level nvarchar(50),
    content nvarchar(500),
    title nvarchar(50),
    duty nvarchar(50),
    prover nvarchar(50),
    addmark int,
    submark int,
    summark int,
    stype int,
    termdate nvarchar(50),
    term nvarchar(50)
);
create table tb_signin (
    id int identity(1,1) primary key,
    studynum nvarchar(50),
    type nvarchar(50),
    week nvarchar(50),
    mark int,
    termyear nvarchar(50),
    term nvarchar(50)
);
create table tb_leave (
    id int identity(1,1) primary key,
    studynum nvarchar(50),
    starttime nvarchar(50),
    endtime nvarchar(50),
    reason nvarchar(500)
);
create table tb_paras (
    id int identity(1,1) primary key,
    type nvarchar(50),
    content nvarchar(200)
);

insert into tb_admin(username, pwd, realname, address, classid, author) values (N'admin', N'123456', N'管理员', N'', 0, N'是');
insert into tb_paras(type, content) values (N'signtype', N'早操');
insert into tb_paras(type, content) values (N'signtype', N'上课');
insert into tb_paras(type, content) values (N'signtype', N'晚自习');
insert into tb_paras(type, content) values (N'signtype', N'上课自习');
insert into tb_paras(type, content) values (N'week', N'第1周');
insert into tb_paras(type, content) values (N'week', N'第2周');
insert into tb_paras(type, content) values (N'week', N'第3周');
insert into tb_paras(type, content) values (N'week', N'第4周');
insert into tb_paras(type, content) values (N'week', N'第5周');
insert into tb_paras(type, content) values (N'week', N'第6周');
insert into tb_paras(type, content) values (N'week', N'第7周');
insert into tb_paras(type, content) values (N'week', N'第8周');
insert into tb_paras(type, content) values (N'week', N'第9周');
insert into tb_paras(type, content) values (N'week', N'第10周');
insert into tb_paras(type, content) values (N'week', N'第11周');
insert into tb_paras(type, content) values (N'week', N'第12周');
insert into tb_paras(type, content) values (N'week', N'第13周');
insert into tb_paras(type, content) values (N'week', N'第14周');
insert into tb_paras(type, content) values (N'week', N'第15周');
insert into tb_paras(type, content) values (N'week', N'第16周');
insert into tb_paras(type, content) values (N'week', N'第17周');
insert into tb_paras(type, content) values (N'week', N'第18周');
insert into tb_paras(type, content) values (N'week', N'第19周');
insert into tb_paras(type, content) values (N'week', N'第20周');
