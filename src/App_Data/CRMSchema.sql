-- CRM database schema for the groups page: sub-groups and the agents that belong to them.
CREATE TABLE CRM_SUBGROUPS (
    SG_CODE      VARCHAR(20) PRIMARY KEY,
    SGC_DESC     VARCHAR(100),
    SGC_DESCINFO VARCHAR(500),
    SGC_STATUS   CHAR(1)
);

CREATE TABLE CRM_AGENTS (
    AGENT_ID   SERIAL PRIMARY KEY,
    AGENT_NAME VARCHAR(100),
    SG_CODE    VARCHAR(20)
);
